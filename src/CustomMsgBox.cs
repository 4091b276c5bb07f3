/*
 * A scrolling text dialog with an OK button that closes it. The constructor creates both controls
 * through their properties, sizes the form to 450 pixels wide and the full working-area height of
 * the screen, and positions the controls from those sizes. Text is redirected to the rich text
 * box, not the window caption.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace SwrAnalyzer
{
	public class CustomMsgBox : Form
	{
		[AccessedThroughProperty("btn")]
		private Button _btn;

		[AccessedThroughProperty("rtb")]
		private RichTextBox _rtb;

		internal virtual Button btn
		{
			[DebuggerNonUserCode]
			get
			{
				return _btn;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				// Moves the Click handler from the old button to the new one, so replacing the
				// button never leaves it attached twice or to a stale control.
				EventHandler handler = btn_Click;
				if (_btn != null)
				{
					this._btn.Click -= handler;
				}
				_btn = value;
				if (_btn != null)
				{
					this._btn.Click += handler;
				}
			}
		}

		internal virtual RichTextBox rtb
		{
			[DebuggerNonUserCode]
			get
			{
				return _rtb;
			}
			[DebuggerNonUserCode]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_rtb = value;
			}
		}

		public CustomMsgBox()
		{
			btn = new Button();
			rtb = new RichTextBox();
			SuspendLayout();
			ControlBox = false;
			StartPosition = FormStartPosition.CenterScreen;
			Width = 450;
			Height = SwrAnalyzer.My.MyProject.Computer.Screen.WorkingArea.Height;
			Point point = default(Point);
			point.X = 5;
			point.Y = 5;
			rtb.Location = point;
			// With Width 450 the box is 430 wide and ends 115 pixels above the form's bottom.
			rtb.Width = checked(Width - 20);
			rtb.Height = checked(Height - 120);
			rtb.ScrollBars = RichTextBoxScrollBars.Both;
			Controls.Add(rtb);
			btn.Width = 50;
			btn.Height = 20;
			checked
			{
				// Centres the button: 450 / 2 - 50 / 2 = 200.
				point.X = Width / 2 - btn.Width / 2;
				point.Y = Height - 100;
				btn.Location = point;
				btn.Text = "OK";
				Controls.Add(btn);
				ResumeLayout(false);
			}
		}

		private void btn_Click(object sender, EventArgs e)
		{
			Close();
		}

		public override string Text
		{
			get
			{
				// Until the constructor assigns rtb it is null, so the getter returns an empty
				// string then.
				if (rtb == null)
				{
					return "";
				}
				return rtb.Text;
			}
			set
			{
				rtb.Text = value;
			}
		}
	}
}
