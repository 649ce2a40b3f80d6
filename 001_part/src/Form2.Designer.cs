namespace ファイル情報デフラグ
{
    public partial class Form2
    {
        [global::System.Diagnostics.DebuggerNonUserCode()]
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

        private global::System.ComponentModel.IContainer components;

        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.Button2 = new global::System.Windows.Forms.Button();
            this.Button2.Click += new global::System.EventHandler(Button2_Click);
            this.Button1 = new global::System.Windows.Forms.Button();
            this.Button1.Click += new global::System.EventHandler(Button1_Click);
            this.TextBox2 = new global::System.Windows.Forms.TextBox();
            this.TextBox1 = new global::System.Windows.Forms.TextBox();
            this.Label2 = new global::System.Windows.Forms.Label();
            this.Label1 = new global::System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // Button2
            // 
            this.Button2.DialogResult = global::System.Windows.Forms.DialogResult.Cancel;
            this.Button2.Location = new global::System.Drawing.Point(283, 53);
            this.Button2.Name = "Button2";
            this.Button2.Size = new global::System.Drawing.Size(75, 23);
            this.Button2.TabIndex = 35;
            this.Button2.Text = "キャンセル";
            this.Button2.UseVisualStyleBackColor = true;
            // 
            // Button1
            // 
            this.Button1.Location = new global::System.Drawing.Point(283, 17);
            this.Button1.Name = "Button1";
            this.Button1.Size = new global::System.Drawing.Size(75, 23);
            this.Button1.TabIndex = 34;
            this.Button1.Text = "ログイン";
            this.Button1.UseVisualStyleBackColor = true;
            // 
            // TextBox2
            // 
            this.TextBox2.Location = new global::System.Drawing.Point(87, 55);
            this.TextBox2.Name = "TextBox2";
            this.TextBox2.PasswordChar = '*';
            this.TextBox2.Size = new global::System.Drawing.Size(175, 19);
            this.TextBox2.TabIndex = 33;
            // 
            // TextBox1
            // 
            this.TextBox1.Location = new global::System.Drawing.Point(87, 19);
            this.TextBox1.Name = "TextBox1";
            this.TextBox1.Size = new global::System.Drawing.Size(175, 19);
            this.TextBox1.TabIndex = 32;
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Location = new global::System.Drawing.Point(23, 62);
            this.Label2.Name = "Label2";
            this.Label2.Size = new global::System.Drawing.Size(58, 12);
            this.Label2.TabIndex = 31;
            this.Label2.Text = "パスワード：";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new global::System.Drawing.Point(28, 26);
            this.Label1.Name = "Label1";
            this.Label1.Size = new global::System.Drawing.Size(53, 12);
            this.Label1.TabIndex = 30;
            this.Label1.Text = "ユーザ名：";
            // 
            // Form2
            // 
            this.AcceptButton = this.Button1;
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(6f, 12f);
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Button2;
            this.ClientSize = new global::System.Drawing.Size(380, 93);
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.TextBox2);
            this.Controls.Add(this.TextBox1);
            this.Controls.Add(this.Label2);
            this.Controls.Add(this.Label1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form2";
            this.Text = "管理者ログイン認証";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal virtual global::System.Windows.Forms.Button Button2 { get; set; }
        internal virtual global::System.Windows.Forms.Button Button1 { get; set; }
        internal virtual global::System.Windows.Forms.TextBox TextBox2 { get; set; }
        internal virtual global::System.Windows.Forms.TextBox TextBox1 { get; set; }
        internal virtual global::System.Windows.Forms.Label Label2 { get; set; }
        internal virtual global::System.Windows.Forms.Label Label1 { get; set; }
    }
}
