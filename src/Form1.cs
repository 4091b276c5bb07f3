/*
 * A main form that adds a numeric up-down spanning -40000 to 40000 when it loads. The step of this
 * control grows the longer an arrow is held.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace SwrAnalyzer
{
	[DesignerGenerated]
	public class Form1 : Form
	{
		private IContainer components;

		private NumericUpDown numericUpDown1;

		[DebuggerNonUserCode]
		public Form1()
		{
			// The Load handler is attached before InitializeComponent runs, and the up-down
			// control is built at load time, not in InitializeComponent.
			Load += Form1_Load;
			InitializeComponent();
		}

		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			components = new Container();
			AutoScaleMode = AutoScaleMode.Font;
			Text = "Form1";
		}

		private void InitializeAcceleratedUpDown()
		{
			numericUpDown1 = new NumericUpDown();
			numericUpDown1.Location = new Point(40, 40);
			numericUpDown1.Maximum = 40000m;
			numericUpDown1.Minimum = -40000m;
			// Holding an arrow steps by 100 after 2 seconds, 1000 after 5 seconds, and 5000 after
			// 8 seconds.
			numericUpDown1.Accelerations.Add(new NumericUpDownAcceleration(2, 100m));
			numericUpDown1.Accelerations.Add(new NumericUpDownAcceleration(5, 1000m));
			numericUpDown1.Accelerations.Add(new NumericUpDownAcceleration(8, 5000m));
			Controls.Add(numericUpDown1);
		}

		private void Form1_Load(object sender, EventArgs e)
		{
			InitializeAcceleratedUpDown();
		}
	}
}
