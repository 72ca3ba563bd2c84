/*
 * Immutable bundle of an RTF picture's metadata, where every item is nullable so an absent value
 * stays distinct from zero, and default(RtfPictureProperties) has all items null. RtfImaging uses
 * GoalWidth/GoalHeight as a pair when both are set, otherwise Width/Height when both are set, and
 * treats ScaleX/ScaleY as percentages.
 */
using System;

namespace Privelia.Rtf
{
    public struct RtfPictureProperties
    {
        private readonly RtfPictureType? type;
        private readonly int? typeEx;
        private readonly int? width;
        private readonly int? height;
        private readonly int? goalWidth;
        private readonly int? goalHeight;
        private readonly int? scaleX;
        private readonly int? scaleY;
        private readonly int? unitsPerInch;

        public RtfPictureType? Type { get { return type; } }
        public int? TypeEx { get { return typeEx; } }
        public int? Width { get { return width; } }
        public int? Height { get { return height; } }
        public int? GoalWidth { get { return goalWidth; } }
        public int? GoalHeight { get { return goalHeight; } }
        public int? ScaleX { get { return scaleX; } }
        public int? ScaleY { get { return scaleY; } }
        public int? UnitsPerInch { get { return unitsPerInch; } }

        public RtfPictureProperties(RtfPictureType? type, int? typeEx, int? width, int? height, int? goalWidth, int? goalHeight, int? scaleX, int? scaleY, int? unitsPerInch)
        {
            this.type = type;
            this.typeEx = typeEx;
            this.width = width;
            this.height = height;
            this.goalWidth = goalWidth;
            this.goalHeight = goalHeight;
            this.scaleX = scaleX;
            this.scaleY = scaleY;
            this.unitsPerInch = unitsPerInch;
        }
    }
}
