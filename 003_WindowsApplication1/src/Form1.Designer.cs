using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Runtime.CompilerServices;
namespace WindowsApplication1
{
	
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class Form1 : System.Windows.Forms.Form
	{
		private System.ComponentModel.IContainer components;
		
		[AccessedThroughProperty("Button1")]
		private System.Windows.Forms.Button _Button1;
		
		[AccessedThroughProperty("Button2")]
		private System.Windows.Forms.Button _Button2;
		
		[AccessedThroughProperty("TextBox1")]
		private System.Windows.Forms.TextBox _TextBox1;
		
		[AccessedThroughProperty("Label1")]
		private System.Windows.Forms.Label _Label1;
		
		[AccessedThroughProperty("RadioButton1")]
		private System.Windows.Forms.RadioButton _RadioButton1;
		
		[AccessedThroughProperty("RadioButton2")]
		private System.Windows.Forms.RadioButton _RadioButton2;
		
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && this.components != null)
				{
					this.components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}
		
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.Button1 = new System.Windows.Forms.Button();
			this.Button2 = new System.Windows.Forms.Button();
			this.TextBox1 = new System.Windows.Forms.TextBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.RadioButton1 = new System.Windows.Forms.RadioButton();
			this.RadioButton2 = new System.Windows.Forms.RadioButton();
			this.SuspendLayout();
			this.Button1.Location = new System.Drawing.Point(9, 143);
			this.Button1.Name = "Button1";
			this.Button1.Size = new System.Drawing.Size(84, 24);
			this.Button1.TabIndex = 0;
			this.Button1.Text = "Ok";
			this.Button1.UseVisualStyleBackColor = true;
			this.Button2.Location = new System.Drawing.Point(261, 143);
			this.Button2.Name = "Button2";
			this.Button2.Size = new System.Drawing.Size(84, 24);
			this.Button2.TabIndex = 1;
			this.Button2.Text = "Cancel";
			this.Button2.UseVisualStyleBackColor = true;
			this.TextBox1.Location = new System.Drawing.Point(194, 35);
			this.TextBox1.Name = "TextBox1";
			this.TextBox1.Size = new System.Drawing.Size(75, 20);
			this.TextBox1.TabIndex = 2;
			this.TextBox1.Text = "100";
			this.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.Label1.AutoSize = true;
			this.Label1.BackColor = System.Drawing.Color.Transparent;
			this.Label1.Location = new System.Drawing.Point(90, 38);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(93, 13);
			this.Label1.TabIndex = 3;
			this.Label1.Text = "Number of shapes";
			this.RadioButton1.AutoSize = true;
			this.RadioButton1.BackColor = System.Drawing.Color.Transparent;
			this.RadioButton1.Checked = true;
			this.RadioButton1.Location = new System.Drawing.Point(194, 74);
			this.RadioButton1.Name = "RadioButton1";
			this.RadioButton1.Size = new System.Drawing.Size(68, 17);
			this.RadioButton1.TabIndex = 4;
			this.RadioButton1.TabStop = true;
			this.RadioButton1.Text = "Triangles";
			this.RadioButton1.UseVisualStyleBackColor = false;
			this.RadioButton2.AutoSize = true;
			this.RadioButton2.BackColor = System.Drawing.Color.Transparent;
			this.RadioButton2.Location = new System.Drawing.Point(194, 97);
			this.RadioButton2.Name = "RadioButton2";
			this.RadioButton2.Size = new System.Drawing.Size(106, 17);
			this.RadioButton2.TabIndex = 4;
			this.RadioButton2.TabStop = true;
			this.RadioButton2.Text = "Feathered circles";
			this.RadioButton2.UseVisualStyleBackColor = false;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(357, 175);
			this.Controls.Add(this.RadioButton2);
			this.Controls.Add(this.RadioButton1);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.TextBox1);
			this.Controls.Add(this.Button2);
			this.Controls.Add(this.Button1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Name = "Form1";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Triangles n\' things";
			this.TopMost = true;
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		
		internal virtual global::System.Windows.Forms.Button Button1
		{
			get
			{
				return this._Button1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = this.Button1_Click;
				if (this._Button1 != null)
				{
					this._Button1.Click -= eventHandler;
				}
				this._Button1 = value;
				if (this._Button1 != null)
				{
					this._Button1.Click += eventHandler;
				}
			}
		}
		
		internal virtual global::System.Windows.Forms.Button Button2
		{
			get
			{
				return this._Button2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = this.Button2_Click;
				if (this._Button2 != null)
				{
					this._Button2.Click -= eventHandler;
				}
				this._Button2 = value;
				if (this._Button2 != null)
				{
					this._Button2.Click += eventHandler;
				}
			}
		}
		
		internal virtual global::System.Windows.Forms.TextBox TextBox1
		{
			get
			{
				return this._TextBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._TextBox1 = value;
			}
		}
		
		internal virtual global::System.Windows.Forms.Label Label1
		{
			get
			{
				return this._Label1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._Label1 = value;
			}
		}
		
		internal virtual global::System.Windows.Forms.RadioButton RadioButton1
		{
			get
			{
				return this._RadioButton1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = new EventHandler(this.RadioButton1_CheckedChanged);
				if (this._RadioButton1 != null)
				{
					this._RadioButton1.CheckedChanged -= eventHandler;
				}
				this._RadioButton1 = value;
				if (this._RadioButton1 != null)
				{
					this._RadioButton1.CheckedChanged += eventHandler;
				}
			}
		}
		
		internal virtual global::System.Windows.Forms.RadioButton RadioButton2
		{
			get
			{
				return this._RadioButton2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = new EventHandler(this.RadioButton2_CheckedChanged);
				if (this._RadioButton2 != null)
				{
					this._RadioButton2.CheckedChanged -= eventHandler;
				}
				this._RadioButton2 = value;
				if (this._RadioButton2 != null)
				{
					this._RadioButton2.CheckedChanged += eventHandler;
				}
			}
		}
	}
}
