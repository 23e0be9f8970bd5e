using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
namespace Synergy_Notes
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class notes : System.Windows.Forms.Form
    {
        //Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }
        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(notes));
            _txtnewnote = new System.Windows.Forms.TextBox();
            _txtpreviousnotes = new System.Windows.Forms.TextBox();
            _Label1 = new System.Windows.Forms.Label();
            _Label2 = new System.Windows.Forms.Label();
            _btneditpreviousnotes = new System.Windows.Forms.Button();
            _btneditpreviousnotes.Click += new EventHandler(btneditpreviousnotes_Click);
            _btnclose = new System.Windows.Forms.Button();
            _btnclose.Click += new EventHandler(btnclose_Click);
            _btnpostnewnote = new System.Windows.Forms.Button();
            _btnpostnewnote.Click += new EventHandler(btnpostnewnote_Click);
            SuspendLayout();
            // 
            // txtnewnote
            // 
            _txtnewnote.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            txtnewnote.Location = new Point(13, 24);
            txtnewnote.Multiline = true;
            txtnewnote.Name = "txtnewnote";
            txtnewnote.Size = new Size(608, 98);
            txtnewnote.TabIndex = 0;
            // 
            // txtpreviousnotes
            // 
            _txtpreviousnotes.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            txtpreviousnotes.Location = new Point(13, 164);
            txtpreviousnotes.Multiline = true;
            txtpreviousnotes.Name = "txtpreviousnotes";
            txtpreviousnotes.ReadOnly = true;
            txtpreviousnotes.Size = new Size(608, 341);
            txtpreviousnotes.TabIndex = 1;
            // 
            // Label1
            // 
            _Label1.AutoSize = true;
            _Label1.Location = new Point(25, 8);
            _Label1.Name = "Label1";
            _Label1.Size = new Size(55, 13);
            _Label1.TabIndex = 2;
            _Label1.Text = "New Note";
            // 
            // Label2
            // 
            _Label2.AutoSize = true;
            _Label2.Location = new Point(25, 148);
            _Label2.Name = "Label2";
            _Label2.Size = new Size(79, 13);
            _Label2.TabIndex = 3;
            _Label2.Text = "Previous Notes";
            // 
            // btneditpreviousnotes
            // 
            _btneditpreviousnotes.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
            _btneditpreviousnotes.Location = new Point(13, 511);
            _btneditpreviousnotes.Name = "btneditpreviousnotes";
            _btneditpreviousnotes.Size = new Size(130, 22);
            _btneditpreviousnotes.TabIndex = 4;
            _btneditpreviousnotes.Text = "Edit Previous Notes";
            _btneditpreviousnotes.UseVisualStyleBackColor = true;
            // 
            // btnclose
            // 
            _btnclose.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            _btnclose.Location = new Point(558, 511);
            _btnclose.Name = "btnclose";
            _btnclose.Size = new Size(63, 22);
            _btnclose.TabIndex = 5;
            _btnclose.Text = "Close";
            _btnclose.UseVisualStyleBackColor = true;
            // 
            // btnpostnewnote
            // 
            _btnpostnewnote.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            _btnpostnewnote.Location = new Point(491, 128);
            _btnpostnewnote.Name = "btnpostnewnote";
            _btnpostnewnote.Size = new Size(130, 22);
            _btnpostnewnote.TabIndex = 6;
            _btnpostnewnote.Text = "Post New Note";
            _btnpostnewnote.UseVisualStyleBackColor = true;
            // 
            // notes
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            BackColor = Color.FromArgb(255, 221, 124);
            ClientSize = new Size(633, 535);
            Controls.Add(_btnpostnewnote);
            Controls.Add(_btnclose);
            Controls.Add(_btneditpreviousnotes);
            Controls.Add(_txtpreviousnotes);
            Controls.Add(_txtnewnote);
            Controls.Add(_Label1);
            Controls.Add(_Label2);
            Icon = (Icon)resources.GetObject("$this.Icon");
            Name = "notes";
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Notes";
            ResumeLayout(false);
            PerformLayout();
        }
        private System.Windows.Forms.TextBox _txtnewnote;

        internal virtual System.Windows.Forms.TextBox txtnewnote
        {
            get
            {
                return _txtnewnote;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtnewnote = value;
            }
        }

        private System.Windows.Forms.TextBox _txtpreviousnotes;

        internal virtual System.Windows.Forms.TextBox txtpreviousnotes
        {
            get
            {
                return _txtpreviousnotes;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtpreviousnotes = value;
            }
        }

        private System.Windows.Forms.Label _Label1;

        internal virtual System.Windows.Forms.Label Label1
        {
            get
            {
                return _Label1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        private System.Windows.Forms.Label _Label2;

        internal virtual System.Windows.Forms.Label Label2
        {
            get
            {
                return _Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        private System.Windows.Forms.Button _btneditpreviousnotes;

        internal virtual System.Windows.Forms.Button btneditpreviousnotes
        {
            get
            {
                return _btneditpreviousnotes;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler EventHandler = this.btneditpreviousnotes_Click;
                if (_btneditpreviousnotes != null)
                {
                    _btneditpreviousnotes.Click -= EventHandler;
                }

                _btneditpreviousnotes = value;
                if (_btneditpreviousnotes != null)
                {
                    _btneditpreviousnotes.Click += EventHandler;
                }
            }
        }

        private System.Windows.Forms.Button _btnclose;

        internal virtual System.Windows.Forms.Button btnclose
        {
            get
            {
                return _btnclose;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler EventHandler = this.btnclose_Click;
                if (_btnclose != null)
                {
                    _btnclose.Click -= EventHandler;
                }

                _btnclose = value;
                if (_btnclose != null)
                {
                    _btnclose.Click += EventHandler;
                }
            }
        }

        private System.Windows.Forms.Button _btnpostnewnote;

        internal virtual System.Windows.Forms.Button btnpostnewnote
        {
            get
            {
                return _btnpostnewnote;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler EventHandler = this.btnpostnewnote_Click;
                if (_btnpostnewnote != null)
                {
                    _btnpostnewnote.Click -= EventHandler;
                }

                _btnpostnewnote = value;
                if (_btnpostnewnote != null)
                {
                    _btnpostnewnote.Click += EventHandler;
                }
            }
        }
    }
}
