/*
 * Converts an embedded RTF picture into BMP bytes, sized from its RTF dimensions at the screen's
 * DPI. RtfPictureToBitmap calls RenderPicture, which decodes the bytes with GDI+ and handles two
 * cases. Metafiles go through MetafileRenderer, which replays them into a new screen-referenced
 * EMF of the target size. Raster images are drawn scaled onto a new Bitmap. Both paths take their
 * pixel size from GetPictureScreenSize, and any SystemException raised along the way turns into a
 * null result.
 */
using System;
using System.Linq;
using System.IO;
using System.Drawing;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;
using System.Security.Permissions;

namespace Privelia.Rtf
{
    public static class RtfImaging
    {
        /// <summary>
        /// Windows GDI mapping-mode identifiers with their standard values.
        /// </summary>
        public const int MM_TEXT = 1;
        public const int MM_LOMETRIC = 2;
        public const int MM_HIMETRIC = 3;
        public const int MM_LOENGLISH = 4;
        public const int MM_HIENGLISH = 5;
        public const int MM_TWIPS = 6;
        public const int MM_ISOTROPIC = 7;
        public const int MM_ANISOTROPIC = 8;

        /// <summary>
        /// Returns the BMP encoding of the picture, or null when the buffer is null or rendering
        /// throws a SystemException, for example on bytes GDI+ cannot decode. The output stream is
        /// read only after a successful render, so a partial image is never returned.
        /// </summary>
        public static byte[] RtfPictureToBitmap(byte[] pictureBuffer, RtfPictureProperties pictureProperties)
        {
            bool success;
            byte[] result = null;
            if (pictureBuffer != null)
            {
                using (MemoryStream pictureStream = new MemoryStream())
                {
                    try
                    {
                        RenderPicture(pictureBuffer, pictureProperties, pictureStream, ImageFormat.Bmp);
                        success = true;
                    }
                    catch (SystemException)
                    {
                        success = false;
                    }
                    if (success) result = pictureStream.ToArray();
                }
            }
            return result;
        }

        /// <summary>
        /// Computes the output size in screen pixels, treating dimensions as twips (1/1440 inch).
        /// It uses GoalWidth/GoalHeight when both are set, otherwise Width/Height when both are
        /// set. Each axis is then multiplied by its percentage scale and converted with the screen
        /// DPI, rounding up.
        /// </summary>
        private static Size GetPictureScreenSize(RtfPictureProperties pictureInfo)
        {
            float screenDPIX, screenDPIY;
            using (Graphics screenGraphics = Graphics.FromHwndInternal(IntPtr.Zero))
            {
                screenDPIX = screenGraphics.DpiX;
                screenDPIY = screenGraphics.DpiY;
            }

            float logicalWidthInPixels, logicalHeightInPixels;
            if (pictureInfo.GoalWidth != null && pictureInfo.GoalHeight != null)
            {
                logicalWidthInPixels = (float)pictureInfo.GoalWidth;
                logicalHeightInPixels = (float)pictureInfo.GoalHeight;
            }
            else if (pictureInfo.Width != null && pictureInfo.Height != null)
            {
                logicalWidthInPixels = (float)pictureInfo.Width;
                logicalHeightInPixels = (float)pictureInfo.Height;
            }
            else
            {
                logicalWidthInPixels = 416160f / screenDPIX;
                logicalHeightInPixels = 416160f / screenDPIX;
            }
            // Scales are percentages applied per axis, and a null scale leaves that axis
            // unchanged, so ScaleX 50 halves the width.
            if (pictureInfo.ScaleX != null)
            {
                logicalWidthInPixels *= (float)(pictureInfo.ScaleX / 100f);
            }
            if (pictureInfo.ScaleY != null)
            {
                logicalHeightInPixels *= (float)(pictureInfo.ScaleY / 100f);
            }

            // Example: GoalWidth 2880 with ScaleX 50 gives 1440 twips, and at 96 DPI that is
            // ceil(1440 * 96 / 1440) = 96 pixels. The ceiling keeps a small positive size from
            // dropping to zero.
            int targetWidth = (int)Math.Ceiling(logicalWidthInPixels * screenDPIX / 1440);
            int targetHeight = (int)Math.Ceiling(logicalHeightInPixels * screenDPIY / 1440);
            return new Size(targetWidth, targetHeight);
        }

        /// <summary>
        /// Finds the scale that makes DrawImage at a point fill targetScreenSize, since that call
        /// sizes the source by its own resolution relative to the target's. Example: a
        /// 384-pixel-wide source at 192 DPI drawn on a 96-DPI bitmap renders 192 pixels wide, so
        /// for a 192-pixel target sx = 192 * 192 / 96 / 384 = 1.
        /// </summary>
        private static bool GetImageScale(Size targetScreenSize, float targetDPIX, float targetDPIY,
            Size sourceSize, float sourceDPIX, float sourceDPIY, out float sx, out float sy)
        {
            bool valid;
            // A zero source dimension would divide by zero, so the method reports false with zero
            // scales and the caller draws unscaled.
            if (sourceSize.Width != 0 && sourceSize.Height != 0)
            {
                valid = true;
                sx = ((float)targetScreenSize.Width * sourceDPIX) / targetDPIX / sourceSize.Width;
                sy = ((float)targetScreenSize.Height * sourceDPIY) / targetDPIY / sourceSize.Height;
            }
            else
            {
                valid = false;
                sx = sy = 0f;
            }
            return valid;
        }

        /// <summary>
        /// Decodes pictureBuffer with GDI+ and writes the rendered result to destinationStream in
        /// the requested format; decoding or drawing failures propagate to the caller.
        /// </summary>
        private static void RenderPicture(byte[] pictureBuffer, RtfPictureProperties pictureProperties, MemoryStream destinationStream, ImageFormat format )
        {
            using (MemoryStream sourceStream = new MemoryStream(pictureBuffer))
            {
                using (Image sourceImage = Image.FromStream(sourceStream))
                {
                    Metafile inputMetafile = sourceImage as Metafile;
                    if (inputMetafile != null)
                    {
                        // input image is what we need to draw
                        using (MetafileRenderer renderer = new MetafileRenderer())
                        {
                            renderer.Render(inputMetafile, pictureProperties);
                            renderer.Save(destinationStream, format);
                        }
                    }
                    else
                    {
                        // The bitmap is created at the computed screen size, and the source is
                        // drawn at its top-left corner, scaled only when it has nonzero
                        // dimensions.
                        Size screenSize = GetPictureScreenSize(pictureProperties);
                        using (Bitmap targetBitmap = new Bitmap(screenSize.Width, screenSize.Height))
                        {
                            using (Graphics targetGraphics = Graphics.FromImage(targetBitmap))
                            {
                                float sx, sy;
                                if (GetImageScale(screenSize, targetGraphics.DpiX, targetGraphics.DpiY, sourceImage.Size, sourceImage.HorizontalResolution, sourceImage.VerticalResolution, out sx, out sy))
                                {
                                    targetGraphics.ScaleTransform(sx, sy);
                                }
                                targetGraphics.DrawImage(sourceImage, 0, 0);
                            }
                            // The Graphics is disposed before saving, so all drawing has reached
                            // the bitmap.
                            targetBitmap.Save(destinationStream, format);
                        }
                    }
                }
            }
        }

        #region Classes

        // used for handling of metafiles: EMF and WMF
        internal sealed class MetafileRenderer : IDisposable
        {
            private bool disposed = false;
            /// <summary>
            /// targetStream receives the EMF that targetMetafile records; sourceMetafile is the
            /// caller's image and is not disposed here.
            /// </summary>
            private MemoryStream targetStream;
            private Metafile targetMetafile;
            private Metafile sourceMetafile;

            public MetafileRenderer()
            {
            }

            public void Dispose()
            {
                if (!disposed)
                {
                    disposed = true;
                    if (targetMetafile != null) targetMetafile.Dispose();
                    if (targetStream != null) targetStream.Dispose();
                    GC.SuppressFinalize(this);
                }
            }

            /// <summary>
            /// Encodes the rendered metafile in the given format; throws InvalidOperationException
            /// when Render has not been called first.
            /// </summary>
            public void Save(Stream stream, ImageFormat format)
            {
                if (targetMetafile == null)
                {
                    throw new System.InvalidOperationException("Render metafile first");
                }
                targetMetafile.Save(stream, format);
            }

            /// <summary>
            /// Works in two phases. First, a new EMF of the target pixel size is created against
            /// the screen device context. Then a Graphics on that EMF fills a white background,
            /// scales from the source's size to the target, and enumerates the source records into
            /// it.
            /// </summary>
            public void Render(Metafile inputMetafile, RtfPictureProperties pictureProperties)
            {
                sourceMetafile = inputMetafile;

                // get the input metafile header information
                using (Graphics screenGraphics = Graphics.FromHwndInternal(IntPtr.Zero))
                {
                    targetStream = new MemoryStream();
                    // The screen HDC serves as the reference device for the new metafile and is
                    // released in finally, even when reading the header or creating the metafile
                    // throws.
                    IntPtr hdc = screenGraphics.GetHdc();
                    try
                    {
                        // build the resized metafile
                        MetafileHeader sourceHeader = sourceMetafile.GetMetafileHeader();
                        Size targetScreenSize = GetPictureScreenSize(pictureProperties);

                        Rectangle bounds = new Rectangle(new Point(0, 0), targetScreenSize);
                        // Bounds start at the origin with the target size in pixel units, and
                        // EmfOnly makes the recording a plain EMF without GDI+ records.
                        targetMetafile = new Metafile(targetStream, hdc, bounds,
                            MetafileFrameUnit.Pixel, EmfType.EmfOnly);

                    }
                    finally
                    {
                        screenGraphics.ReleaseHdc();
                    }
                }

                // Get the output drawing surface for this metafile
                using (Graphics targetGraphics = Graphics.FromImage(targetMetafile))
                {
                    // Recomputed from the same inputs, so it matches the bounds the metafile was
                    // created with. The fill comes before ScaleTransform, so it covers the whole
                    // target in output pixels.
                    Size targetScreenSize = GetPictureScreenSize(pictureProperties);

                    // set the background to white, as transparent metafiles will not display
                    targetGraphics.FillRectangle(Brushes.White, new Rectangle(new Point(0, 0), targetScreenSize));

                    // set the resized metafile to display on the graphics surface at the defined resize
                    if (sourceMetafile.Width != 0 && sourceMetafile.Height != 0)
                    {
                        // Example: a 384 by 200 source drawn into a 192 by 100 target gives sx =
                        // sy = 0.5; with a zero source dimension no transform is applied.
                        float sx = (float)targetScreenSize.Width / sourceMetafile.Width;
                        float sy = (float)targetScreenSize.Height / sourceMetafile.Height;
                        targetGraphics.ScaleTransform(sx, sy);
                    }

                    // draw the figure and release the resources
                    RenderToGraphics(targetGraphics, new Point(0, 0));
                }
            }

            private void RenderToGraphics(Graphics targetGraphics, Point destPoint)
            {
                targetGraphics.EnumerateMetafile(sourceMetafile, destPoint,
                    new Graphics.EnumerateMetafileProc(MetafileCallback));
            }

            private bool MetafileCallback(EmfPlusRecordType recordType, int flags, int dataSize, IntPtr data, PlayRecordCallback callbackData)
            {
                // This is the important part. We're enumerating through the source metafile, capturing the GDI+ calls
                // and just passing big chunks to the destination metafile to recreate the image.

                // create a local byte array to hold the record data
                byte[] dataArray = null;

                // if we have data then copy it to our array
                if (data != IntPtr.Zero)
                {
                    // dataSize bytes are copied out of the unmanaged record because PlayRecord
                    // takes a managed array; records without data pass null.
                    dataArray = new byte[dataSize];
                    Marshal.Copy(data, dataArray, 0, dataSize);
                }

                // play the record to our metafile
                sourceMetafile.PlayRecord(recordType, flags, dataSize, dataArray);

                // continue enumerating
                return true;
            }
        }

        #endregion // Classes
    }
}
