// Stand-in for AxMSComctlLib.AxSlider (the MSComctlLib Slider ActiveX control), written for this
// project: a Windows Forms TrackBar, with the Slider's range of 0 to 10, that keeps the
// OcxState the designer code gives it.
using System.Windows.Forms;

namespace AxMSComctlLib
{
	public class AxSlider : TrackBar
	{
		/// <summary>The saved state of the ActiveX control; kept as it is given.</summary>
		public AxHost.State OcxState { get; set; }
	}
}
