namespace SY058CCC
{
    partial class CardPaymentControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.txtCardNumber = new System.Windows.Forms.TextBox();
            this.txtExpDate = new System.Windows.Forms.TextBox();
            this.txtValidationCode = new System.Windows.Forms.TextBox();
            this.txtLast4Digits = new System.Windows.Forms.TextBox();
            this.txtCardHolderName = new System.Windows.Forms.TextBox();
            this.txtStreetAddress = new System.Windows.Forms.TextBox();
            this.txtZipCode = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.btnAuthorize = new System.Windows.Forms.Button();
            this.optCredit = new System.Windows.Forms.RadioButton();
            this.optDebit = new System.Windows.Forms.RadioButton();
            this.txtCity = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.cboState = new System.Windows.Forms.ComboBox();
            this.label9 = new System.Windows.Forms.Label();
            this.txtReturnCode = new System.Windows.Forms.TextBox();
            this.txtApproveAmount = new System.Windows.Forms.TextBox();
            this.label10 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.errHandler = new System.Windows.Forms.ErrorProvider(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.errHandler)).BeginInit();
            this.SuspendLayout();
            // 
            // txtCardNumber
            // 
            this.txtCardNumber.Location = new System.Drawing.Point(109, 30);
            this.txtCardNumber.MaxLength = 500;
            this.txtCardNumber.Name = "txtCardNumber";
            this.txtCardNumber.Size = new System.Drawing.Size(194, 20);
            this.txtCardNumber.TabIndex = 0;
            this.txtCardNumber.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtCardNumber_KeyPress);
            this.txtCardNumber.Validating += new System.ComponentModel.CancelEventHandler(this.txtCardNumber_Validating);
            // 
            // txtExpDate
            // 
            this.txtExpDate.Location = new System.Drawing.Point(109, 55);
            this.txtExpDate.MaxLength = 5;
            this.txtExpDate.Name = "txtExpDate";
            this.txtExpDate.Size = new System.Drawing.Size(74, 20);
            this.txtExpDate.TabIndex = 1;
            this.txtExpDate.Leave += new System.EventHandler(this.txtExpDate_Leave);
            this.txtExpDate.Validating += new System.ComponentModel.CancelEventHandler(this.txtExpDate_Validating);
            // 
            // txtValidationCode
            // 
            this.txtValidationCode.Location = new System.Drawing.Point(109, 79);
            this.txtValidationCode.MaxLength = 4;
            this.txtValidationCode.Name = "txtValidationCode";
            this.txtValidationCode.Size = new System.Drawing.Size(48, 20);
            this.txtValidationCode.TabIndex = 2;
            this.txtValidationCode.Validating += new System.ComponentModel.CancelEventHandler(this.txtValidationCode_Validating);
            // 
            // txtLast4Digits
            // 
            this.txtLast4Digits.Location = new System.Drawing.Point(368, 81);
            this.txtLast4Digits.MaxLength = 4;
            this.txtLast4Digits.Name = "txtLast4Digits";
            this.txtLast4Digits.Size = new System.Drawing.Size(43, 20);
            this.txtLast4Digits.TabIndex = 3;
            this.txtLast4Digits.Validating += new System.ComponentModel.CancelEventHandler(this.txtLast4Digits_Validating);
            // 
            // txtCardHolderName
            // 
            this.txtCardHolderName.Location = new System.Drawing.Point(109, 104);
            this.txtCardHolderName.MaxLength = 30;
            this.txtCardHolderName.Name = "txtCardHolderName";
            this.txtCardHolderName.Size = new System.Drawing.Size(302, 20);
            this.txtCardHolderName.TabIndex = 4;
            this.txtCardHolderName.Validating += new System.ComponentModel.CancelEventHandler(this.txtCardHolderName_Validating);
            // 
            // txtStreetAddress
            // 
            this.txtStreetAddress.Location = new System.Drawing.Point(109, 127);
            this.txtStreetAddress.MaxLength = 30;
            this.txtStreetAddress.Name = "txtStreetAddress";
            this.txtStreetAddress.Size = new System.Drawing.Size(302, 20);
            this.txtStreetAddress.TabIndex = 5;
            this.txtStreetAddress.Validating += new System.ComponentModel.CancelEventHandler(this.txtStreetAddress_Validating);
            // 
            // txtZipCode
            // 
            this.txtZipCode.Location = new System.Drawing.Point(354, 151);
            this.txtZipCode.MaxLength = 10;
            this.txtZipCode.Name = "txtZipCode";
            this.txtZipCode.Size = new System.Drawing.Size(57, 20);
            this.txtZipCode.TabIndex = 8;
            this.txtZipCode.Validating += new System.ComponentModel.CancelEventHandler(this.txtZipCode_Validating);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(6, 33);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(69, 13);
            this.label1.TabIndex = 7;
            this.label1.Text = "Card Number";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 57);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(79, 13);
            this.label2.TabIndex = 8;
            this.label2.Text = "Expiration Date";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 84);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(81, 13);
            this.label3.TabIndex = 9;
            this.label3.Text = "Validation Code";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(253, 82);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(103, 13);
            this.label4.TabIndex = 10;
            this.label4.Text = "Confirm Last 4 Digits";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(6, 107);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(89, 13);
            this.label5.TabIndex = 11;
            this.label5.Text = "Cardholder Name";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(6, 131);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(76, 13);
            this.label6.TabIndex = 12;
            this.label6.Text = "Street Address";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(298, 154);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(50, 13);
            this.label7.TabIndex = 13;
            this.label7.Text = "Zip Code";
            // 
            // btnAuthorize
            // 
            this.btnAuthorize.Location = new System.Drawing.Point(354, 28);
            this.btnAuthorize.Name = "btnAuthorize";
            this.btnAuthorize.Size = new System.Drawing.Size(68, 23);
            this.btnAuthorize.TabIndex = 9;
            this.btnAuthorize.Text = "Authorize";
            this.btnAuthorize.UseVisualStyleBackColor = true;
            this.btnAuthorize.Click += new System.EventHandler(this.btnAuthorize_Click);
            this.btnAuthorize.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.btnAuthorize_KeyPress);
            // 
            // optCredit
            // 
            this.optCredit.AutoSize = true;
            this.optCredit.Checked = true;
            this.optCredit.Location = new System.Drawing.Point(109, 8);
            this.optCredit.Name = "optCredit";
            this.optCredit.Size = new System.Drawing.Size(52, 17);
            this.optCredit.TabIndex = 15;
            this.optCredit.TabStop = true;
            this.optCredit.Text = "Credit";
            this.optCredit.UseVisualStyleBackColor = true;
            this.optCredit.Click += new System.EventHandler(this.optCredit_Click);
            // 
            // optDebit
            // 
            this.optDebit.AutoSize = true;
            this.optDebit.Location = new System.Drawing.Point(242, 8);
            this.optDebit.Name = "optDebit";
            this.optDebit.Size = new System.Drawing.Size(50, 17);
            this.optDebit.TabIndex = 16;
            this.optDebit.TabStop = true;
            this.optDebit.Text = "Debit";
            this.optDebit.UseVisualStyleBackColor = true;
            this.optDebit.Click += new System.EventHandler(this.optDebit_Click);
            // 
            // txtCity
            // 
            this.txtCity.Location = new System.Drawing.Point(109, 151);
            this.txtCity.Name = "txtCity";
            this.txtCity.Size = new System.Drawing.Size(88, 20);
            this.txtCity.TabIndex = 6;
            this.txtCity.Validating += new System.ComponentModel.CancelEventHandler(this.txtCity_Validating);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(6, 154);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(24, 13);
            this.label8.TabIndex = 18;
            this.label8.Text = "City";
            // 
            // cboState
            // 
            this.cboState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cboState.FormattingEnabled = true;
            this.cboState.Items.AddRange(new object[] {
            "AL",
            "AK",
            "AZ",
            "AR",
            "CA",
            "CO",
            "CT",
            "DC",
            "DE",
            "FL",
            "GA",
            "HI",
            "ID",
            "IL",
            "IN",
            "IA",
            "KS",
            "KY",
            "LA",
            "ME",
            "MD",
            "MA",
            "MI",
            "MN",
            "MS",
            "MO",
            "MT",
            "NE",
            "NV",
            "NH",
            "NJ",
            "NM",
            "NY",
            "NC",
            "ND",
            "OH",
            "OK",
            "OR",
            "PA",
            "RI",
            "SC",
            "SD",
            "TN",
            "TX",
            "UT",
            "VT",
            "VA",
            "WA",
            "WV",
            "WI",
            "WY"});
            this.cboState.Location = new System.Drawing.Point(242, 150);
            this.cboState.Name = "cboState";
            this.cboState.Size = new System.Drawing.Size(39, 21);
            this.cboState.TabIndex = 7;
            this.cboState.Validating += new System.ComponentModel.CancelEventHandler(this.cboState_Validating);
            this.cboState.SelectedIndexChanged += new System.EventHandler(this.cboState_SelectedIndexChanged);
            this.cboState.Leave += new System.EventHandler(this.cboState_Leave);
            this.cboState.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cboState_KeyPress);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(204, 154);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(32, 13);
            this.label9.TabIndex = 20;
            this.label9.Text = "State";
            // 
            // txtReturnCode
            // 
            this.txtReturnCode.BackColor = System.Drawing.SystemColors.Control;
            this.txtReturnCode.Location = new System.Drawing.Point(109, 177);
            this.txtReturnCode.Name = "txtReturnCode";
            this.txtReturnCode.ReadOnly = true;
            this.txtReturnCode.Size = new System.Drawing.Size(88, 20);
            this.txtReturnCode.TabIndex = 21;
            // 
            // txtApproveAmount
            // 
            this.txtApproveAmount.BackColor = System.Drawing.SystemColors.Control;
            this.txtApproveAmount.Location = new System.Drawing.Point(354, 177);
            this.txtApproveAmount.Name = "txtApproveAmount";
            this.txtApproveAmount.ReadOnly = true;
            this.txtApproveAmount.Size = new System.Drawing.Size(55, 20);
            this.txtApproveAmount.TabIndex = 22;
            this.txtApproveAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(6, 180);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(96, 13);
            this.label10.TabIndex = 23;
            this.label10.Text = "Authorization Code";
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(241, 180);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(96, 13);
            this.label11.TabIndex = 24;
            this.label11.Text = "Authorized Amount";
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(183, 58);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(50, 13);
            this.label12.TabIndex = 25;
            this.label12.Text = "(MM/YY)";
            // 
            // errHandler
            // 
            this.errHandler.ContainerControl = this;
            // 
            // CardPaymentControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.label12);
            this.Controls.Add(this.label11);
            this.Controls.Add(this.label10);
            this.Controls.Add(this.txtApproveAmount);
            this.Controls.Add(this.txtReturnCode);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.cboState);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.txtCity);
            this.Controls.Add(this.optDebit);
            this.Controls.Add(this.optCredit);
            this.Controls.Add(this.btnAuthorize);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.txtZipCode);
            this.Controls.Add(this.txtStreetAddress);
            this.Controls.Add(this.txtCardHolderName);
            this.Controls.Add(this.txtLast4Digits);
            this.Controls.Add(this.txtValidationCode);
            this.Controls.Add(this.txtExpDate);
            this.Controls.Add(this.txtCardNumber);
            this.Name = "CardPaymentControl";
            this.Size = new System.Drawing.Size(442, 200);
            this.Load += new System.EventHandler(this.SY058CCC_Load);
            ((System.ComponentModel.ISupportInitialize)(this.errHandler)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.TextBox txtCardNumber;
        private System.Windows.Forms.TextBox txtExpDate;
        private System.Windows.Forms.TextBox txtValidationCode;
        private System.Windows.Forms.TextBox txtLast4Digits;
        private System.Windows.Forms.TextBox txtCardHolderName;
        private System.Windows.Forms.TextBox txtStreetAddress;
        private System.Windows.Forms.TextBox txtZipCode;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Button btnAuthorize;
        private System.Windows.Forms.RadioButton optCredit;
        private System.Windows.Forms.RadioButton optDebit;
        private System.Windows.Forms.TextBox txtCity;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.ComboBox cboState;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox txtReturnCode;
        private System.Windows.Forms.TextBox txtApproveAmount;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.ErrorProvider errHandler;
    }
}
