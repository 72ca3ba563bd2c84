// Stand-in for the control arrays of Microsoft.VisualBasic.Compatibility.VB6, written for this
// project: the components a form's designer code places to group controls under one name with
// a number each (SetIndex), found again by number (Item) or from an event's sender (GetIndex).
// The arrays pass on the events the client handles, with the control that raised it as sender.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
	public abstract class BaseControlArray<T> : Component, ISupportInitialize where T : class
	{
		private readonly SortedDictionary<short, T> items = new SortedDictionary<short, T>();

		protected BaseControlArray()
		{
		}

		protected BaseControlArray(IContainer Container)
		{
			Container.Add(this);
		}

		/// <summary>Places the control in the array under Index.</summary>
		public void SetIndex(T o, short Index)
		{
			items[Index] = o;
			HookUpEvents(o);
		}

		/// <summary>The number the control has in the array; an error when it has none.</summary>
		public short GetIndex(T o)
		{
			foreach (KeyValuePair<short, T> entry in items)
				if (ReferenceEquals(entry.Value, o))
					return entry.Key;
			throw new ArgumentException("The control is not in this control array.");
		}

		protected T ItemAt(short Index)
		{
			return items[Index];
		}

		/// <summary>Hooks the control's events that the array passes on.</summary>
		protected virtual void HookUpEvents(T o)
		{
		}

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}
	}

	public class ToolStripMenuItemArray : BaseControlArray<ToolStripMenuItem>
	{
		public event EventHandler Click;

		public ToolStripMenuItemArray() { }
		public ToolStripMenuItemArray(IContainer Container) : base(Container) { }

		public ToolStripMenuItem this[short Index] => ItemAt(Index);

		protected override void HookUpEvents(ToolStripMenuItem o)
		{
			o.Click += (sender, e) => Click?.Invoke(sender, e);
		}
	}

	public class RadioButtonArray : BaseControlArray<RadioButton>
	{
		public event EventHandler CheckedChanged;

		public RadioButtonArray() { }
		public RadioButtonArray(IContainer Container) : base(Container) { }

		public RadioButton this[short Index] => ItemAt(Index);

		protected override void HookUpEvents(RadioButton o)
		{
			o.CheckedChanged += (sender, e) => CheckedChanged?.Invoke(sender, e);
		}
	}

	public class LabelArray : BaseControlArray<Label>
	{
		public LabelArray() { }
		public LabelArray(IContainer Container) : base(Container) { }

		public Label this[short Index] => ItemAt(Index);
	}

	public class ProgressBarArray : BaseControlArray<ProgressBar>
	{
		public ProgressBarArray() { }
		public ProgressBarArray(IContainer Container) : base(Container) { }

		public ProgressBar this[short Index] => ItemAt(Index);
	}
}
