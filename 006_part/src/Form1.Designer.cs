namespace 初期設定
{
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
            Button1.Click += new System.EventHandler(Button1_Click);
            Button2 = new System.Windows.Forms.Button();
            Button2.Click += new System.EventHandler(Button2_Click);
            Button3 = new System.Windows.Forms.Button();
            Button3.Click += new System.EventHandler(Button3_Click);
            Button6 = new System.Windows.Forms.Button();
            Button6.Click += new System.EventHandler(Button6_Click);
            Button5 = new System.Windows.Forms.Button();
            Button5.Click += new System.EventHandler(Button5_Click);
            Button4 = new System.Windows.Forms.Button();
            Button4.Click += new System.EventHandler(Button4_Click);
            Button7 = new System.Windows.Forms.Button();
            Button7.Click += new System.EventHandler(Button7_Click);
            TextBox2 = new System.Windows.Forms.TextBox();
            Label2 = new System.Windows.Forms.Label();
            Button9 = new System.Windows.Forms.Button();
            Button9.Click += new System.EventHandler(Button9_Click);
            Button8 = new System.Windows.Forms.Button();
            Button8.Click += new System.EventHandler(Button8_Click);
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
        internal virtual System.Windows.Forms.Button Button1 { get; set; }
        internal virtual System.Windows.Forms.Button Button2 { get; set; }
        internal virtual System.Windows.Forms.Button Button3 { get; set; }
        internal virtual System.Windows.Forms.Button Button6 { get; set; }
        internal virtual System.Windows.Forms.Button Button5 { get; set; }
        internal virtual System.Windows.Forms.Button Button4 { get; set; }
        internal virtual System.Windows.Forms.Button Button7 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox2 { get; set; }
        internal virtual System.Windows.Forms.Label Label2 { get; set; }
        internal virtual System.Windows.Forms.Button Button9 { get; set; }
        internal virtual System.Windows.Forms.Button Button8 { get; set; }
        internal virtual System.Windows.Forms.FolderBrowserDialog FolderBrowserDialog1 { get; set; }
    }
}
