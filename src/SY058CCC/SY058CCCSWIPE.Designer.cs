namespace SY058CCC
{
    partial class SY058CCCSWIPE
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.txtTrackData = new System.Windows.Forms.TextBox();
            this.optCredit = new System.Windows.Forms.RadioButton();
            this.optDebit = new System.Windows.Forms.RadioButton();
            this.txtLast4Digits = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.errFieldValidate = new System.Windows.Forms.ErrorProvider(this.components);
            this.btnClear = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.btnAuthorize = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.errFieldValidate)).BeginInit();
            this.SuspendLayout();
            // 
            // txtTrackData
            // 
            this.txtTrackData.Location = new System.Drawing.Point(112, 27);
            this.txtTrackData.Name = "txtTrackData";
            this.txtTrackData.Size = new System.Drawing.Size(194, 20);
            this.txtTrackData.TabIndex = 0;
            this.txtTrackData.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtTrackData_KeyPress);
            // 
            // optCredit
            // 
            this.optCredit.AutoSize = true;
            this.optCredit.Location = new System.Drawing.Point(112, 7);
            this.optCredit.Name = "optCredit";
            this.optCredit.Size = new System.Drawing.Size(52, 17);
            this.optCredit.TabIndex = 1;
            this.optCredit.TabStop = true;
            this.optCredit.Text = "Credit";
            this.optCredit.UseVisualStyleBackColor = true;
            // 
            // optDebit
            // 
            this.optDebit.AutoSize = true;
            this.optDebit.Location = new System.Drawing.Point(210, 7);
            this.optDebit.Name = "optDebit";
            this.optDebit.Size = new System.Drawing.Size(50, 17);
            this.optDebit.TabIndex = 2;
            this.optDebit.TabStop = true;
            this.optDebit.Text = "Debit";
            this.optDebit.UseVisualStyleBackColor = true;
            // 
            // txtLast4Digits
            // 
            this.txtLast4Digits.Location = new System.Drawing.Point(112, 49);
            this.txtLast4Digits.MaxLength = 4;
            this.txtLast4Digits.Name = "txtLast4Digits";
            this.txtLast4Digits.Size = new System.Drawing.Size(43, 20);
            this.txtLast4Digits.TabIndex = 3;
            this.txtLast4Digits.Leave += new System.EventHandler(this.txtLast4Digits_Leave);
            this.txtLast4Digits.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtLast4Digits_KeyPress);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 52);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(103, 13);
            this.label1.TabIndex = 4;
            this.label1.Text = "Confirm Last 4 Digits";
            this.label1.Click += new System.EventHandler(this.label1_Click);
            // 
            // errFieldValidate
            // 
            this.errFieldValidate.ContainerControl = this;
            // 
            // btnClear
            // 
            this.btnClear.Location = new System.Drawing.Point(326, 27);
            this.btnClear.Name = "btnClear";
            this.btnClear.Size = new System.Drawing.Size(70, 20);
            this.btnClear.TabIndex = 5;
            this.btnClear.Text = "Clear";
            this.btnClear.UseVisualStyleBackColor = true;
            this.btnClear.Click += new System.EventHandler(this.btnClear_Click);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(3, 30);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(69, 13);
            this.label2.TabIndex = 6;
            this.label2.Text = "Card Number";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(3, 9);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(89, 13);
            this.label3.TabIndex = 7;
            this.label3.Text = "Select Card Type";
            // 
            // btnAuthorize
            // 
            this.btnAuthorize.Location = new System.Drawing.Point(326, 49);
            this.btnAuthorize.Name = "btnAuthorize";
            this.btnAuthorize.Size = new System.Drawing.Size(70, 20);
            this.btnAuthorize.TabIndex = 8;
            this.btnAuthorize.Text = "Authorize";
            this.btnAuthorize.UseVisualStyleBackColor = true;
            this.btnAuthorize.Click += new System.EventHandler(this.btnAuthorize_Click);
            // 
            // SY058CCCSWIPE
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnAuthorize);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.btnClear);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.txtLast4Digits);
            this.Controls.Add(this.optDebit);
            this.Controls.Add(this.optCredit);
            this.Controls.Add(this.txtTrackData);
            this.Name = "SY058CCCSWIPE";
            this.Size = new System.Drawing.Size(403, 77);
            this.Load += new System.EventHandler(this.SY058CCCSWIPE_Load);
            ((System.ComponentModel.ISupportInitialize)(this.errFieldValidate)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TextBox txtTrackData;
        private System.Windows.Forms.RadioButton optCredit;
        private System.Windows.Forms.RadioButton optDebit;
        private System.Windows.Forms.TextBox txtLast4Digits;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ErrorProvider errFieldValidate;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnClear;
        private System.Windows.Forms.Button btnAuthorize;
    }
}
