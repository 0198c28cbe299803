namespace SAMPLE_AD8400
{
    partial class Form1 : global::System.Windows.Forms.Form
    {

        //フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // The finally block makes sure the base form is always disposed, even if disposing the
            // components throws.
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

        //Windows フォーム デザイナで必要です。
        private System.ComponentModel.IContainer components;

        //メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
        //Windows フォーム デザイナを使って変更してください。  
        //コード エディタを使って変更しないでください。
        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new global::System.ComponentModel.Container();
            this.Wiper = new global::System.Windows.Forms.TrackBar();
            this.Label1 = new global::System.Windows.Forms.Label();
            this.Label2 = new global::System.Windows.Forms.Label();
            this.Timer1 = new global::System.Windows.Forms.Timer(this.components);
            ((global::System.ComponentModel.ISupportInitialize)this.Wiper).BeginInit();
            this.SuspendLayout();
            //
            //Wiper
            //
            this.Wiper.Location = new global::System.Drawing.Point(33, 32);
            this.Wiper.Maximum = 255;
            this.Wiper.Name = "Wiper";
            this.Wiper.Size = new global::System.Drawing.Size(219, 42);
            this.Wiper.TabIndex = 0;
            this.Wiper.TickFrequency = 5;
            //
            //Label1
            //
            this.Label1.AutoSize = true;
            this.Label1.Location = new global::System.Drawing.Point(258, 41);
            this.Label1.Name = "Label1";
            this.Label1.Size = new global::System.Drawing.Size(13, 12);
            this.Label1.TabIndex = 1;
            this.Label1.Text = "A";
            //
            //Label2
            //
            this.Label2.AutoSize = true;
            this.Label2.Location = new global::System.Drawing.Point(12, 41);
            this.Label2.Name = "Label2";
            this.Label2.Size = new global::System.Drawing.Size(13, 12);
            this.Label2.TabIndex = 2;
            this.Label2.Text = "B";
            //
            //Timer1
            //
            this.Timer1.Enabled = true;
            //
            //Form1
            //
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new global::System.Drawing.Size(292, 96);
            this.Controls.Add(this.Label2);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.Wiper);
            this.Name = "Form1";
            this.Text = "AD8400 SAMPLE";
            ((global::System.ComponentModel.ISupportInitialize)this.Wiper).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        /// <summary>
        /// The setter also exists so the property can be assigned from InitializeComponent.
        /// </summary>
        internal virtual global::System.Windows.Forms.TrackBar Wiper
        {
            [global::System.Diagnostics.DebuggerNonUserCode()]
            get { return _Wiper; }
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized), global::System.Diagnostics.DebuggerNonUserCode()]
            set { _Wiper = value; }
        }
        private global::System.Windows.Forms.TrackBar _Wiper;

        internal virtual global::System.Windows.Forms.Label Label1
        {
            [global::System.Diagnostics.DebuggerNonUserCode()]
            get { return _Label1; }
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized), global::System.Diagnostics.DebuggerNonUserCode()]
            set { _Label1 = value; }
        }
        private global::System.Windows.Forms.Label _Label1;

        internal virtual global::System.Windows.Forms.Label Label2
        {
            [global::System.Diagnostics.DebuggerNonUserCode()]
            get { return _Label2; }
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized), global::System.Diagnostics.DebuggerNonUserCode()]
            set { _Label2 = value; }
        }
        private global::System.Windows.Forms.Label _Label2;

        /// <summary>
        /// InitializeComponent assigns Timer1 through this property, so the setter is where
        /// Timer1_Tick gets attached.
        /// </summary>
        internal virtual global::System.Windows.Forms.Timer Timer1
        {
            [global::System.Diagnostics.DebuggerNonUserCode()]
            get { return _Timer1; }
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized), global::System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                // Unhooking the old timer first means a replaced timer stops calling Timer1_Tick.
                // Re-hooking the new one keeps exactly one subscription, so a tick never runs the
                // handler twice.
                if (_Timer1 != null)
                {
                    _Timer1.Tick -= Timer1_Tick;
                }
                _Timer1 = value;
                // A null value leaves no timer hooked, so nothing calls Timer1_Tick.
                if (_Timer1 != null)
                {
                    _Timer1.Tick += Timer1_Tick;
                }
            }
        }
        private global::System.Windows.Forms.Timer _Timer1;
    }
}
