namespace 初期設定
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class Form1
    {

        // フォームがコンポーネントのリストをクリーンアップするのに使用
        // dispose オーバーライドします。
        [System.Diagnostics.DebuggerNonUserCode()]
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

        // Windows フォーム デザイナーで必要です。
        private System.ComponentModel.IContainer components;

        // メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
        // Windows フォーム デザイナーを使用して変更できます。  
        // コード エディターを使って変更しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            Label1 = new System.Windows.Forms.Label();
            TextBox1 = new System.Windows.Forms.TextBox();
            Button1 = new System.Windows.Forms.Button();
            Button2 = new System.Windows.Forms.Button();
            Button3 = new System.Windows.Forms.Button();
            Button6 = new System.Windows.Forms.Button();
            Button5 = new System.Windows.Forms.Button();
            Button4 = new System.Windows.Forms.Button();
            Button7 = new System.Windows.Forms.Button();
            TextBox2 = new System.Windows.Forms.TextBox();
            Label2 = new System.Windows.Forms.Label();
            Button9 = new System.Windows.Forms.Button();
            Button8 = new System.Windows.Forms.Button();
            FolderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            SuspendLayout();
            // 
            // OpenFileDialog1
            // 
            this.OpenFileDialog1.Filter = "データベース(*.mdf)|*.mdf|すべて(*.*)|*.*";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new System.Drawing.Point(14, 23);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(68, 12);
            Label1.TabIndex = 0;
            Label1.Text = "データベース：";
            // 
            // TextBox1
            // 
            TextBox1.Location = new System.Drawing.Point(88, 20);
            TextBox1.Name = "TextBox1";
            TextBox1.Size = new System.Drawing.Size(608, 19);
            TextBox1.TabIndex = 1;
            // 
            // Button1
            // 
            Button1.Location = new System.Drawing.Point(702, 18);
            Button1.Name = "Button1";
            Button1.Size = new System.Drawing.Size(75, 23);
            Button1.TabIndex = 2;
            Button1.Text = "ファイル";
            Button1.UseVisualStyleBackColor = true;
            // 
            // Button2
            // 
            Button2.Location = new System.Drawing.Point(16, 56);
            Button2.Name = "Button2";
            Button2.Size = new System.Drawing.Size(256, 23);
            Button2.TabIndex = 3;
            Button2.Text = "接続テスト";
            Button2.UseVisualStyleBackColor = true;
            // 
            // Button3
            // 
            Button3.Location = new System.Drawing.Point(16, 95);
            Button3.Name = "Button3";
            Button3.Size = new System.Drawing.Size(256, 23);
            Button3.TabIndex = 4;
            Button3.Text = "データベース情報登録";
            Button3.UseVisualStyleBackColor = true;
            // 
            // Button6
            // 
            Button6.Location = new System.Drawing.Point(16, 214);
            Button6.Name = "Button6";
            Button6.Size = new System.Drawing.Size(256, 23);
            Button6.TabIndex = 17;
            Button6.Text = "管理者を管理者用グループに登録";
            Button6.UseVisualStyleBackColor = true;
            // 
            // Button5
            // 
            Button5.Location = new System.Drawing.Point(16, 174);
            Button5.Name = "Button5";
            Button5.Size = new System.Drawing.Size(256, 23);
            Button5.TabIndex = 16;
            Button5.Text = "管理者用グループ登録";
            Button5.UseVisualStyleBackColor = true;
            // 
            // Button4
            // 
            Button4.Location = new System.Drawing.Point(16, 135);
            Button4.Name = "Button4";
            Button4.Size = new System.Drawing.Size(256, 23);
            Button4.TabIndex = 15;
            Button4.Text = "管理者情報登録";
            Button4.UseVisualStyleBackColor = true;
            // 
            // Button7
            // 
            Button7.Location = new System.Drawing.Point(702, 251);
            Button7.Name = "Button7";
            Button7.Size = new System.Drawing.Size(75, 23);
            Button7.TabIndex = 20;
            Button7.Text = "ファイル";
            Button7.UseVisualStyleBackColor = true;
            // 
            // TextBox2
            // 
            TextBox2.Location = new System.Drawing.Point(101, 253);
            TextBox2.Name = "TextBox2";
            TextBox2.Size = new System.Drawing.Size(595, 19);
            TextBox2.TabIndex = 19;
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.Location = new System.Drawing.Point(14, 256);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(81, 12);
            Label2.TabIndex = 18;
            Label2.Text = "ファイル保管庫：";
            // 
            // Button9
            // 
            Button9.Location = new System.Drawing.Point(16, 328);
            Button9.Name = "Button9";
            Button9.Size = new System.Drawing.Size(256, 23);
            Button9.TabIndex = 22;
            Button9.Text = "ファイル保管庫情報登録";
            Button9.UseVisualStyleBackColor = true;
            // 
            // Button8
            // 
            Button8.Location = new System.Drawing.Point(16, 289);
            Button8.Name = "Button8";
            Button8.Size = new System.Drawing.Size(256, 23);
            Button8.TabIndex = 21;
            Button8.Text = "ファイル保管庫接続テスト";
            Button8.UseVisualStyleBackColor = true;
            // 
            // Form1
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 12.0f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(787, 369);
            Controls.Add(Button9);
            Controls.Add(Button8);
            Controls.Add(Button7);
            Controls.Add(TextBox2);
            Controls.Add(Label2);
            Controls.Add(Button6);
            Controls.Add(Button5);
            Controls.Add(Button4);
            Controls.Add(Button3);
            Controls.Add(Button2);
            Controls.Add(Button1);
            Controls.Add(TextBox1);
            Controls.Add(Label1);
            Name = "Form1";
            Text = "初期設定";
            ResumeLayout(false);
            PerformLayout();
        }

        internal virtual System.Windows.Forms.OpenFileDialog OpenFileDialog1 { get; set; }
        internal virtual System.Windows.Forms.Label Label1 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox1 { get; set; }
        private System.Windows.Forms.Button _Button1;

        internal virtual System.Windows.Forms.Button Button1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button1;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button1_Click_delegate = new System.EventHandler(Button1_Click);
                if (_Button1 != null)
                {
                    _Button1.Click -= _Button1_Click_delegate;
                }

                _Button1 = value;
                if (_Button1 != null)
                {
                    _Button1.Click += _Button1_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button2;

        internal virtual System.Windows.Forms.Button Button2
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button2;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button2_Click_delegate = new System.EventHandler(Button2_Click);
                if (_Button2 != null)
                {
                    _Button2.Click -= _Button2_Click_delegate;
                }

                _Button2 = value;
                if (_Button2 != null)
                {
                    _Button2.Click += _Button2_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button3;

        internal virtual System.Windows.Forms.Button Button3
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button3;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button3_Click_delegate = new System.EventHandler(Button3_Click);
                if (_Button3 != null)
                {
                    _Button3.Click -= _Button3_Click_delegate;
                }

                _Button3 = value;
                if (_Button3 != null)
                {
                    _Button3.Click += _Button3_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button6;

        internal virtual System.Windows.Forms.Button Button6
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button6;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button6_Click_delegate = new System.EventHandler(Button6_Click);
                if (_Button6 != null)
                {
                    _Button6.Click -= _Button6_Click_delegate;
                }

                _Button6 = value;
                if (_Button6 != null)
                {
                    _Button6.Click += _Button6_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button5;

        internal virtual System.Windows.Forms.Button Button5
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button5;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button5_Click_delegate = new System.EventHandler(Button5_Click);
                if (_Button5 != null)
                {
                    _Button5.Click -= _Button5_Click_delegate;
                }

                _Button5 = value;
                if (_Button5 != null)
                {
                    _Button5.Click += _Button5_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button4;

        internal virtual System.Windows.Forms.Button Button4
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button4;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button4_Click_delegate = new System.EventHandler(Button4_Click);
                if (_Button4 != null)
                {
                    _Button4.Click -= _Button4_Click_delegate;
                }

                _Button4 = value;
                if (_Button4 != null)
                {
                    _Button4.Click += _Button4_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button7;

        internal virtual System.Windows.Forms.Button Button7
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button7;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button7_Click_delegate = new System.EventHandler(Button7_Click);
                if (_Button7 != null)
                {
                    _Button7.Click -= _Button7_Click_delegate;
                }

                _Button7 = value;
                if (_Button7 != null)
                {
                    _Button7.Click += _Button7_Click_delegate;
                }
            }
        }

        internal virtual System.Windows.Forms.TextBox TextBox2 { get; set; }
        internal virtual System.Windows.Forms.Label Label2 { get; set; }
        private System.Windows.Forms.Button _Button9;

        internal virtual System.Windows.Forms.Button Button9
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button9;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button9_Click_delegate = new System.EventHandler(Button9_Click);
                if (_Button9 != null)
                {
                    _Button9.Click -= _Button9_Click_delegate;
                }

                _Button9 = value;
                if (_Button9 != null)
                {
                    _Button9.Click += _Button9_Click_delegate;
                }
            }
        }

        private System.Windows.Forms.Button _Button8;

        internal virtual System.Windows.Forms.Button Button8
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            get
            {
                return _Button8;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var _Button8_Click_delegate = new System.EventHandler(Button8_Click);
                if (_Button8 != null)
                {
                    _Button8.Click -= _Button8_Click_delegate;
                }

                _Button8 = value;
                if (_Button8 != null)
                {
                    _Button8.Click += _Button8_Click_delegate;
                }
            }
        }

        internal virtual System.Windows.Forms.FolderBrowserDialog FolderBrowserDialog1 { get; set; }
    }
}
