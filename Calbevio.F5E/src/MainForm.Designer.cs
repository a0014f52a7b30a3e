namespace Calbevio.F5E
{
    partial class MainForm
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnFindF5E = new System.Windows.Forms.Button();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.label49 = new System.Windows.Forms.Label();
            this.cbStandardLimits = new System.Windows.Forms.ComboBox();
            this.label48 = new System.Windows.Forms.Label();
            this.label47 = new System.Windows.Forms.Label();
            this.nudDewMin = new System.Windows.Forms.NumericUpDown();
            this.label46 = new System.Windows.Forms.Label();
            this.nudDewMax = new System.Windows.Forms.NumericUpDown();
            this.label45 = new System.Windows.Forms.Label();
            this.nudH2OMax = new System.Windows.Forms.NumericUpDown();
            this.label44 = new System.Windows.Forms.Label();
            this.nudO2Min = new System.Windows.Forms.NumericUpDown();
            this.label43 = new System.Windows.Forms.Label();
            this.nudO2Max = new System.Windows.Forms.NumericUpDown();
            this.label42 = new System.Windows.Forms.Label();
            this.nudCO2Max = new System.Windows.Forms.NumericUpDown();
            this.label41 = new System.Windows.Forms.Label();
            this.nudCOMax = new System.Windows.Forms.NumericUpDown();
            this.label12 = new System.Windows.Forms.Label();
            this.nudAlarmHoldoff = new System.Windows.Forms.NumericUpDown();
            this.cbBeepOnError = new System.Windows.Forms.CheckBox();
            this.label40 = new System.Windows.Forms.Label();
            this.cbAlarmOnError = new System.Windows.Forms.CheckBox();
            this.label11 = new System.Windows.Forms.Label();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.nudSkt2NumDecimals = new System.Windows.Forms.NumericUpDown();
            this.label25 = new System.Windows.Forms.Label();
            this.cbSkt2SoundBuzzer = new System.Windows.Forms.CheckBox();
            this.label26 = new System.Windows.Forms.Label();
            this.cbSkt2SoundAlarm = new System.Windows.Forms.CheckBox();
            this.label27 = new System.Windows.Forms.Label();
            this.cbSkt2UseLowerLimit = new System.Windows.Forms.CheckBox();
            this.label28 = new System.Windows.Forms.Label();
            this.nudSkt2LowerLimit = new System.Windows.Forms.NumericUpDown();
            this.label29 = new System.Windows.Forms.Label();
            this.cbSkt2UseUpperLimit = new System.Windows.Forms.CheckBox();
            this.label30 = new System.Windows.Forms.Label();
            this.nudSkt2UpperLimit = new System.Windows.Forms.NumericUpDown();
            this.label31 = new System.Windows.Forms.Label();
            this.nudReading2At4mA = new System.Windows.Forms.NumericUpDown();
            this.label32 = new System.Windows.Forms.Label();
            this.nudReading2At20mA = new System.Windows.Forms.NumericUpDown();
            this.label33 = new System.Windows.Forms.Label();
            this.label34 = new System.Windows.Forms.Label();
            this.tbSkt2Units = new System.Windows.Forms.TextBox();
            this.label35 = new System.Windows.Forms.Label();
            this.tbSkt2Name = new System.Windows.Forms.TextBox();
            this.label36 = new System.Windows.Forms.Label();
            this.cbSkt2Enabled = new System.Windows.Forms.CheckBox();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.nudSkt1NumDecimals = new System.Windows.Forms.NumericUpDown();
            this.label24 = new System.Windows.Forms.Label();
            this.cbSkt1SoundBuzzer = new System.Windows.Forms.CheckBox();
            this.label23 = new System.Windows.Forms.Label();
            this.cbSkt1SoundAlarm = new System.Windows.Forms.CheckBox();
            this.label21 = new System.Windows.Forms.Label();
            this.cbSkt1UseLowerLimit = new System.Windows.Forms.CheckBox();
            this.label22 = new System.Windows.Forms.Label();
            this.nudSkt1LowerLimit = new System.Windows.Forms.NumericUpDown();
            this.label20 = new System.Windows.Forms.Label();
            this.cbSkt1UseUpperLimit = new System.Windows.Forms.CheckBox();
            this.label19 = new System.Windows.Forms.Label();
            this.nudSkt1UpperLimit = new System.Windows.Forms.NumericUpDown();
            this.label18 = new System.Windows.Forms.Label();
            this.nudReading1At4mA = new System.Windows.Forms.NumericUpDown();
            this.label17 = new System.Windows.Forms.Label();
            this.nudReading1At20mA = new System.Windows.Forms.NumericUpDown();
            this.label16 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.tbSkt1Units = new System.Windows.Forms.TextBox();
            this.label14 = new System.Windows.Forms.Label();
            this.tbSkt1Name = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.cbSkt1Enabled = new System.Windows.Forms.CheckBox();
            this.lblSerial = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.lblHWVer = new System.Windows.Forms.Label();
            this.lblFWVer = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.button1 = new System.Windows.Forms.Button();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tpGeneral = new System.Windows.Forms.TabPage();
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.label51 = new System.Windows.Forms.Label();
            this.label50 = new System.Windows.Forms.Label();
            this.nudUnderPressureSeconds = new System.Windows.Forms.NumericUpDown();
            this.cbInvertGasAlarm = new System.Windows.Forms.CheckBox();
            this.cbInvertExtAlarm = new System.Windows.Forms.CheckBox();
            this.cbWhenToRemind = new System.Windows.Forms.ComboBox();
            this.label39 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.cbSoundBuzzerIfMainsFails = new System.Windows.Forms.CheckBox();
            this.label38 = new System.Windows.Forms.Label();
            this.nudDimTimeout = new System.Windows.Forms.NumericUpDown();
            this.label37 = new System.Windows.Forms.Label();
            this.cbDimBacklight = new System.Windows.Forms.CheckBox();
            this.cbWhenToAlarm = new System.Windows.Forms.ComboBox();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.chkDewpointShowAtPressure = new System.Windows.Forms.CheckBox();
            this.rbShowH2OAsDewpoint = new System.Windows.Forms.RadioButton();
            this.rbShowH2OAsMGPERM3 = new System.Windows.Forms.RadioButton();
            this.label8 = new System.Windows.Forms.Label();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.label10 = new System.Windows.Forms.Label();
            this.dtpEndTime = new System.Windows.Forms.DateTimePicker();
            this.label9 = new System.Windows.Forms.Label();
            this.dtpStartTime = new System.Windows.Forms.DateTimePicker();
            this.cbMinsPerReminder = new System.Windows.Forms.ComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.cbMinutesPerReading = new System.Windows.Forms.ComboBox();
            this.label4 = new System.Windows.Forms.Label();
            this.nudCommissionDelay = new System.Windows.Forms.NumericUpDown();
            this.label3 = new System.Windows.Forms.Label();
            this.tpInternal = new System.Windows.Forms.TabPage();
            this.tpExternal1 = new System.Windows.Forms.TabPage();
            this.tpExternal2 = new System.Windows.Forms.TabPage();
            this.groupBox7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudDewMin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudDewMax)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudH2OMax)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudO2Min)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudO2Max)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCO2Max)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCOMax)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudAlarmHoldoff)).BeginInit();
            this.groupBox6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2NumDecimals)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2LowerLimit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2UpperLimit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading2At4mA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading2At20mA)).BeginInit();
            this.groupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1NumDecimals)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1LowerLimit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1UpperLimit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading1At4mA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading1At20mA)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tpGeneral.SuspendLayout();
            this.groupBox8.SuspendLayout();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudUnderPressureSeconds)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudDimTimeout)).BeginInit();
            this.groupBox4.SuspendLayout();
            this.groupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudCommissionDelay)).BeginInit();
            this.tpInternal.SuspendLayout();
            this.tpExternal1.SuspendLayout();
            this.tpExternal2.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnFindF5E
            // 
            this.btnFindF5E.Location = new System.Drawing.Point(250, 31);
            this.btnFindF5E.Name = "btnFindF5E";
            this.btnFindF5E.Size = new System.Drawing.Size(100, 23);
            this.btnFindF5E.TabIndex = 0;
            this.btnFindF5E.Text = "Read from F6100";
            this.btnFindF5E.UseVisualStyleBackColor = true;
            this.btnFindF5E.Click += new System.EventHandler(this.Read_Click);
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.label49);
            this.groupBox7.Controls.Add(this.cbStandardLimits);
            this.groupBox7.Controls.Add(this.label48);
            this.groupBox7.Controls.Add(this.label47);
            this.groupBox7.Controls.Add(this.nudDewMin);
            this.groupBox7.Controls.Add(this.label46);
            this.groupBox7.Controls.Add(this.nudDewMax);
            this.groupBox7.Controls.Add(this.label45);
            this.groupBox7.Controls.Add(this.nudH2OMax);
            this.groupBox7.Controls.Add(this.label44);
            this.groupBox7.Controls.Add(this.nudO2Min);
            this.groupBox7.Controls.Add(this.label43);
            this.groupBox7.Controls.Add(this.nudO2Max);
            this.groupBox7.Controls.Add(this.label42);
            this.groupBox7.Controls.Add(this.nudCO2Max);
            this.groupBox7.Controls.Add(this.label41);
            this.groupBox7.Controls.Add(this.nudCOMax);
            this.groupBox7.Controls.Add(this.label12);
            this.groupBox7.Controls.Add(this.nudAlarmHoldoff);
            this.groupBox7.Controls.Add(this.cbBeepOnError);
            this.groupBox7.Controls.Add(this.label40);
            this.groupBox7.Controls.Add(this.cbAlarmOnError);
            this.groupBox7.Controls.Add(this.label11);
            this.groupBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox7.Location = new System.Drawing.Point(3, 3);
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.Size = new System.Drawing.Size(324, 376);
            this.groupBox7.TabIndex = 23;
            this.groupBox7.TabStop = false;
            this.groupBox7.Text = "Internal Sensors";
            // 
            // label49
            // 
            this.label49.AutoSize = true;
            this.label49.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label49.Location = new System.Drawing.Point(11, 22);
            this.label49.Name = "label49";
            this.label49.Size = new System.Drawing.Size(51, 15);
            this.label49.TabIndex = 43;
            this.label49.Text = "Standard";
            // 
            // cbStandardLimits
            // 
            this.cbStandardLimits.FormattingEnabled = true;
            this.cbStandardLimits.Items.AddRange(new object[] {
            "Custom",
            "BS EN12021",
            "EN12021",
            "CGA G7.1",
            "CSA Z180.1",
            "AS/NZS 1715",
            "AS/NZS 2299.1",
            "HTM 02-01 med & Surg Air"});
            this.cbStandardLimits.Location = new System.Drawing.Point(66, 19);
            this.cbStandardLimits.Name = "cbStandardLimits";
            this.cbStandardLimits.Size = new System.Drawing.Size(130, 21);
            this.cbStandardLimits.TabIndex = 42;
            this.cbStandardLimits.Text = "Custom";
            this.cbStandardLimits.SelectedIndexChanged += new System.EventHandler(this.cbStandardLimits_SelectedIndexChanged);
            // 
            // label48
            // 
            this.label48.AutoSize = true;
            this.label48.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label48.Location = new System.Drawing.Point(11, 225);
            this.label48.Name = "label48";
            this.label48.Size = new System.Drawing.Size(75, 15);
            this.label48.TabIndex = 41;
            this.label48.Text = "below ambient";
            // 
            // label47
            // 
            this.label47.AutoSize = true;
            this.label47.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label47.Location = new System.Drawing.Point(11, 212);
            this.label47.Name = "label47";
            this.label47.Size = new System.Drawing.Size(72, 15);
            this.label47.TabIndex = 40;
            this.label47.Text = "PDP Min (°C)";
            // 
            // nudDewMin
            // 
            this.nudDewMin.DecimalPlaces = 1;
            this.nudDewMin.Enabled = false;
            this.nudDewMin.Location = new System.Drawing.Point(130, 216);
            this.nudDewMin.Minimum = new decimal(new int[] {
            5,
            0,
            0,
            0});
            this.nudDewMin.Name = "nudDewMin";
            this.nudDewMin.Size = new System.Drawing.Size(66, 20);
            this.nudDewMin.TabIndex = 39;
            this.nudDewMin.Value = new decimal(new int[] {
            5,
            0,
            0,
            0});
            // 
            // label46
            // 
            this.label46.AutoSize = true;
            this.label46.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label46.Location = new System.Drawing.Point(11, 184);
            this.label46.Name = "label46";
            this.label46.Size = new System.Drawing.Size(90, 15);
            this.label46.TabIndex = 38;
            this.label46.Text = "Atm DP Max (°C)";
            // 
            // nudDewMax
            // 
            this.nudDewMax.DecimalPlaces = 1;
            this.nudDewMax.Location = new System.Drawing.Point(130, 182);
            this.nudDewMax.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
            this.nudDewMax.Minimum = new decimal(new int[] {
            65,
            0,
            0,
            -2147483648});
            this.nudDewMax.Name = "nudDewMax";
            this.nudDewMax.Size = new System.Drawing.Size(66, 20);
            this.nudDewMax.TabIndex = 37;
            // 
            // label45
            // 
            this.label45.AutoSize = true;
            this.label45.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label45.Location = new System.Drawing.Point(11, 158);
            this.label45.Name = "label45";
            this.label45.Size = new System.Drawing.Size(117, 15);
            this.label45.TabIndex = 36;
            this.label45.Text = "H‚ O Maximum (mg/m³)";
            // 
            // nudH2OMax
            // 
            this.nudH2OMax.DecimalPlaces = 1;
            this.nudH2OMax.Enabled = false;
            this.nudH2OMax.Location = new System.Drawing.Point(130, 156);
            this.nudH2OMax.Maximum = new decimal(new int[] {
            2000,
            0,
            0,
            0});
            this.nudH2OMax.Name = "nudH2OMax";
            this.nudH2OMax.Size = new System.Drawing.Size(66, 20);
            this.nudH2OMax.TabIndex = 35;
            // 
            // label44
            // 
            this.label44.AutoSize = true;
            this.label44.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label44.Location = new System.Drawing.Point(11, 133);
            this.label44.Name = "label44";
            this.label44.Size = new System.Drawing.Size(90, 15);
            this.label44.TabIndex = 34;
            this.label44.Text = "O2  Minimum (%)";
            // 
            // nudO2Min
            // 
            this.nudO2Min.DecimalPlaces = 1;
            this.nudO2Min.Location = new System.Drawing.Point(130, 131);
            this.nudO2Min.Maximum = new decimal(new int[] {
            30,
            0,
            0,
            0});
            this.nudO2Min.Name = "nudO2Min";
            this.nudO2Min.Size = new System.Drawing.Size(66, 20);
            this.nudO2Min.TabIndex = 33;
            // 
            // label43
            // 
            this.label43.AutoSize = true;
            this.label43.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label43.Location = new System.Drawing.Point(11, 107);
            this.label43.Name = "label43";
            this.label43.Size = new System.Drawing.Size(94, 15);
            this.label43.TabIndex = 32;
            this.label43.Text = "O2  Maximum (%)";
            // 
            // nudO2Max
            // 
            this.nudO2Max.DecimalPlaces = 1;
            this.nudO2Max.Location = new System.Drawing.Point(130, 105);
            this.nudO2Max.Maximum = new decimal(new int[] {
            30,
            0,
            0,
            0});
            this.nudO2Max.Name = "nudO2Max";
            this.nudO2Max.Size = new System.Drawing.Size(66, 20);
            this.nudO2Max.TabIndex = 31;
            // 
            // label42
            // 
            this.label42.AutoSize = true;
            this.label42.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label42.Location = new System.Drawing.Point(11, 81);
            this.label42.Name = "label42";
            this.label42.Size = new System.Drawing.Size(115, 15);
            this.label42.TabIndex = 30;
            this.label42.Text = "CO2  Maximum (PPM)";
            // 
            // nudCO2Max
            // 
            this.nudCO2Max.Location = new System.Drawing.Point(130, 79);
            this.nudCO2Max.Maximum = new decimal(new int[] {
            1800,
            0,
            0,
            0});
            this.nudCO2Max.Name = "nudCO2Max";
            this.nudCO2Max.Size = new System.Drawing.Size(66, 20);
            this.nudCO2Max.TabIndex = 29;
            // 
            // label41
            // 
            this.label41.AutoSize = true;
            this.label41.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label41.Location = new System.Drawing.Point(11, 55);
            this.label41.Name = "label41";
            this.label41.Size = new System.Drawing.Size(106, 15);
            this.label41.TabIndex = 28;
            this.label41.Text = "CO Maximum (PPM)";
            // 
            // nudCOMax
            // 
            this.nudCOMax.DecimalPlaces = 1;
            this.nudCOMax.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
            this.nudCOMax.Location = new System.Drawing.Point(130, 53);
            this.nudCOMax.Maximum = new decimal(new int[] {
            15,
            0,
            0,
            0});
            this.nudCOMax.Name = "nudCOMax";
            this.nudCOMax.Size = new System.Drawing.Size(66, 20);
            this.nudCOMax.TabIndex = 27;
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label12.Location = new System.Drawing.Point(13, 301);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(117, 15);
            this.label12.TabIndex = 18;
            this.label12.Text = "Sound buzzer on error";
            // 
            // nudAlarmHoldoff
            // 
            this.nudAlarmHoldoff.Location = new System.Drawing.Point(130, 249);
            this.nudAlarmHoldoff.Maximum = new decimal(new int[] {
            240,
            0,
            0,
            0});
            this.nudAlarmHoldoff.Name = "nudAlarmHoldoff";
            this.nudAlarmHoldoff.Size = new System.Drawing.Size(66, 20);
            this.nudAlarmHoldoff.TabIndex = 20;
            // 
            // cbBeepOnError
            // 
            this.cbBeepOnError.AutoSize = true;
            this.cbBeepOnError.Location = new System.Drawing.Point(130, 300);
            this.cbBeepOnError.Name = "cbBeepOnError";
            this.cbBeepOnError.Size = new System.Drawing.Size(15, 14);
            this.cbBeepOnError.TabIndex = 17;
            this.cbBeepOnError.UseVisualStyleBackColor = true;
            // 
            // label40
            // 
            this.label40.AutoSize = true;
            this.label40.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label40.Location = new System.Drawing.Point(11, 251);
            this.label40.Name = "label40";
            this.label40.Size = new System.Drawing.Size(100, 15);
            this.label40.TabIndex = 19;
            this.label40.Text = "Alarm Delay (secs)";
            // 
            // cbAlarmOnError
            // 
            this.cbAlarmOnError.AutoSize = true;
            this.cbAlarmOnError.Location = new System.Drawing.Point(168, 281);
            this.cbAlarmOnError.Name = "cbAlarmOnError";
            this.cbAlarmOnError.Size = new System.Drawing.Size(15, 14);
            this.cbAlarmOnError.TabIndex = 15;
            this.cbAlarmOnError.UseVisualStyleBackColor = true;
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.label11.Location = new System.Drawing.Point(11, 280);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(151, 15);
            this.label11.TabIndex = 16;
            this.label11.Text = "Sound external alarm on error";
            // 
            // groupBox6
            // 
            this.groupBox6.Controls.Add(this.nudSkt2NumDecimals);
            this.groupBox6.Controls.Add(this.label25);
            this.groupBox6.Controls.Add(this.cbSkt2SoundBuzzer);
            this.groupBox6.Controls.Add(this.label26);
            this.groupBox6.Controls.Add(this.cbSkt2SoundAlarm);
            this.groupBox6.Controls.Add(this.label27);
            this.groupBox6.Controls.Add(this.cbSkt2UseLowerLimit);
            this.groupBox6.Controls.Add(this.label28);
            this.groupBox6.Controls.Add(this.nudSkt2LowerLimit);
            this.groupBox6.Controls.Add(this.label29);
            this.groupBox6.Controls.Add(this.cbSkt2UseUpperLimit);
            this.groupBox6.Controls.Add(this.label30);
            this.groupBox6.Controls.Add(this.nudSkt2UpperLimit);
            this.groupBox6.Controls.Add(this.label31);
            this.groupBox6.Controls.Add(this.nudReading2At4mA);
            this.groupBox6.Controls.Add(this.label32);
            this.groupBox6.Controls.Add(this.nudReading2At20mA);
            this.groupBox6.Controls.Add(this.label33);
            this.groupBox6.Controls.Add(this.label34);
            this.groupBox6.Controls.Add(this.tbSkt2Units);
            this.groupBox6.Controls.Add(this.label35);
            this.groupBox6.Controls.Add(this.tbSkt2Name);
            this.groupBox6.Controls.Add(this.label36);
            this.groupBox6.Controls.Add(this.cbSkt2Enabled);
            this.groupBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox6.Location = new System.Drawing.Point(3, 3);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(324, 376);
            this.groupBox6.TabIndex = 15;
            this.groupBox6.TabStop = false;
            this.groupBox6.Text = "External Sensor Socket 2";
            // 
            // nudSkt2NumDecimals
            // 
            this.nudSkt2NumDecimals.Enabled = false;
            this.nudSkt2NumDecimals.Location = new System.Drawing.Point(108, 91);
            this.nudSkt2NumDecimals.Maximum = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.nudSkt2NumDecimals.Name = "nudSkt2NumDecimals";
            this.nudSkt2NumDecimals.Size = new System.Drawing.Size(82, 20);
            this.nudSkt2NumDecimals.TabIndex = 42;
            this.nudSkt2NumDecimals.ValueChanged += new System.EventHandler(this.nudSkt2NumDecimals_ValueChanged);
            // 
            // label25
            // 
            this.label25.AutoSize = true;
            this.label25.Location = new System.Drawing.Point(16, 300);
            this.label25.Name = "label25";
            this.label25.Size = new System.Drawing.Size(111, 13);
            this.label25.TabIndex = 40;
            this.label25.Text = "Sound buzzer on error";
            // 
            // cbSkt2SoundBuzzer
            // 
            this.cbSkt2SoundBuzzer.AutoSize = true;
            this.cbSkt2SoundBuzzer.Enabled = false;
            this.cbSkt2SoundBuzzer.Location = new System.Drawing.Point(133, 300);
            this.cbSkt2SoundBuzzer.Name = "cbSkt2SoundBuzzer";
            this.cbSkt2SoundBuzzer.Size = new System.Drawing.Size(15, 14);
            this.cbSkt2SoundBuzzer.TabIndex = 39;
            this.cbSkt2SoundBuzzer.UseVisualStyleBackColor = true;
            // 
            // label26
            // 
            this.label26.AutoSize = true;
            this.label26.Location = new System.Drawing.Point(16, 279);
            this.label26.Name = "label26";
            this.label26.Size = new System.Drawing.Size(145, 13);
            this.label26.TabIndex = 38;
            this.label26.Text = "Sound external alarm on error";
            // 
            // cbSkt2SoundAlarm
            // 
            this.cbSkt2SoundAlarm.AutoSize = true;
            this.cbSkt2SoundAlarm.Enabled = false;
            this.cbSkt2SoundAlarm.Location = new System.Drawing.Point(167, 281);
            this.cbSkt2SoundAlarm.Name = "cbSkt2SoundAlarm";
            this.cbSkt2SoundAlarm.Size = new System.Drawing.Size(15, 14);
            this.cbSkt2SoundAlarm.TabIndex = 37;
            this.cbSkt2SoundAlarm.UseVisualStyleBackColor = true;
            // 
            // label27
            // 
            this.label27.AutoSize = true;
            this.label27.Location = new System.Drawing.Point(16, 233);
            this.label27.Name = "label27";
            this.label27.Size = new System.Drawing.Size(108, 13);
            this.label27.TabIndex = 36;
            this.label27.Text = "Set a lower limit alarm";
            // 
            // cbSkt2UseLowerLimit
            // 
            this.cbSkt2UseLowerLimit.AutoSize = true;
            this.cbSkt2UseLowerLimit.Enabled = false;
            this.cbSkt2UseLowerLimit.Location = new System.Drawing.Point(156, 233);
            this.cbSkt2UseLowerLimit.Name = "cbSkt2UseLowerLimit";
            this.cbSkt2UseLowerLimit.Size = new System.Drawing.Size(15, 14);
            this.cbSkt2UseLowerLimit.TabIndex = 35;
            this.cbSkt2UseLowerLimit.UseVisualStyleBackColor = true;
            this.cbSkt2UseLowerLimit.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // label28
            // 
            this.label28.AutoSize = true;
            this.label28.Location = new System.Drawing.Point(16, 255);
            this.label28.Name = "label28";
            this.label28.Size = new System.Drawing.Size(108, 13);
            this.label28.TabIndex = 34;
            this.label28.Text = "Enter lower alarm limit";
            // 
            // nudSkt2LowerLimit
            // 
            this.nudSkt2LowerLimit.Enabled = false;
            this.nudSkt2LowerLimit.Location = new System.Drawing.Point(133, 253);
            this.nudSkt2LowerLimit.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudSkt2LowerLimit.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudSkt2LowerLimit.Name = "nudSkt2LowerLimit";
            this.nudSkt2LowerLimit.Size = new System.Drawing.Size(55, 20);
            this.nudSkt2LowerLimit.TabIndex = 33;
            // 
            // label29
            // 
            this.label29.AutoSize = true;
            this.label29.Location = new System.Drawing.Point(16, 182);
            this.label29.Name = "label29";
            this.label29.Size = new System.Drawing.Size(116, 13);
            this.label29.TabIndex = 32;
            this.label29.Text = "Set an upper limit alarm";
            // 
            // cbSkt2UseUpperLimit
            // 
            this.cbSkt2UseUpperLimit.AutoSize = true;
            this.cbSkt2UseUpperLimit.Enabled = false;
            this.cbSkt2UseUpperLimit.Location = new System.Drawing.Point(156, 182);
            this.cbSkt2UseUpperLimit.Name = "cbSkt2UseUpperLimit";
            this.cbSkt2UseUpperLimit.Size = new System.Drawing.Size(15, 14);
            this.cbSkt2UseUpperLimit.TabIndex = 31;
            this.cbSkt2UseUpperLimit.UseVisualStyleBackColor = true;
            this.cbSkt2UseUpperLimit.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // label30
            // 
            this.label30.AutoSize = true;
            this.label30.Location = new System.Drawing.Point(16, 204);
            this.label30.Name = "label30";
            this.label30.Size = new System.Drawing.Size(110, 13);
            this.label30.TabIndex = 30;
            this.label30.Text = "Enter upper alarm limit";
            // 
            // nudSkt2UpperLimit
            // 
            this.nudSkt2UpperLimit.Enabled = false;
            this.nudSkt2UpperLimit.Location = new System.Drawing.Point(133, 202);
            this.nudSkt2UpperLimit.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudSkt2UpperLimit.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudSkt2UpperLimit.Name = "nudSkt2UpperLimit";
            this.nudSkt2UpperLimit.Size = new System.Drawing.Size(55, 20);
            this.nudSkt2UpperLimit.TabIndex = 29;
            // 
            // label31
            // 
            this.label31.AutoSize = true;
            this.label31.Location = new System.Drawing.Point(16, 148);
            this.label31.Name = "label31";
            this.label31.Size = new System.Drawing.Size(83, 13);
            this.label31.TabIndex = 28;
            this.label31.Text = "Reading at 4mA";
            // 
            // nudReading2At4mA
            // 
            this.nudReading2At4mA.Enabled = false;
            this.nudReading2At4mA.Location = new System.Drawing.Point(111, 146);
            this.nudReading2At4mA.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudReading2At4mA.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudReading2At4mA.Name = "nudReading2At4mA";
            this.nudReading2At4mA.Size = new System.Drawing.Size(77, 20);
            this.nudReading2At4mA.TabIndex = 27;
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Location = new System.Drawing.Point(16, 122);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(89, 13);
            this.label32.TabIndex = 26;
            this.label32.Text = "Reading at 20mA";
            // 
            // nudReading2At20mA
            // 
            this.nudReading2At20mA.Enabled = false;
            this.nudReading2At20mA.Location = new System.Drawing.Point(111, 120);
            this.nudReading2At20mA.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudReading2At20mA.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudReading2At20mA.Name = "nudReading2At20mA";
            this.nudReading2At20mA.Size = new System.Drawing.Size(77, 20);
            this.nudReading2At20mA.TabIndex = 25;
            // 
            // label33
            // 
            this.label33.AutoSize = true;
            this.label33.Location = new System.Drawing.Point(16, 94);
            this.label33.Name = "label33";
            this.label33.Size = new System.Drawing.Size(79, 13);
            this.label33.TabIndex = 24;
            this.label33.Text = "Decimal places";
            // 
            // label34
            // 
            this.label34.AutoSize = true;
            this.label34.Location = new System.Drawing.Point(16, 68);
            this.label34.Name = "label34";
            this.label34.Size = new System.Drawing.Size(82, 13);
            this.label34.TabIndex = 22;
            this.label34.Text = "Parameter Units";
            // 
            // tbSkt2Units
            // 
            this.tbSkt2Units.Enabled = false;
            this.tbSkt2Units.Location = new System.Drawing.Point(108, 65);
            this.tbSkt2Units.MaxLength = 5;
            this.tbSkt2Units.Name = "tbSkt2Units";
            this.tbSkt2Units.Size = new System.Drawing.Size(80, 20);
            this.tbSkt2Units.TabIndex = 21;
            // 
            // label35
            // 
            this.label35.AutoSize = true;
            this.label35.Location = new System.Drawing.Point(16, 42);
            this.label35.Name = "label35";
            this.label35.Size = new System.Drawing.Size(86, 13);
            this.label35.TabIndex = 20;
            this.label35.Text = "Parameter Name";
            // 
            // tbSkt2Name
            // 
            this.tbSkt2Name.Enabled = false;
            this.tbSkt2Name.Location = new System.Drawing.Point(108, 39);
            this.tbSkt2Name.MaxLength = 10;
            this.tbSkt2Name.Name = "tbSkt2Name";
            this.tbSkt2Name.Size = new System.Drawing.Size(80, 20);
            this.tbSkt2Name.TabIndex = 19;
            // 
            // label36
            // 
            this.label36.AutoSize = true;
            this.label36.Location = new System.Drawing.Point(16, 16);
            this.label36.Name = "label36";
            this.label36.Size = new System.Drawing.Size(86, 13);
            this.label36.TabIndex = 18;
            this.label36.Text = "Enable Socket 2";
            // 
            // cbSkt2Enabled
            // 
            this.cbSkt2Enabled.AutoSize = true;
            this.cbSkt2Enabled.Location = new System.Drawing.Point(106, 16);
            this.cbSkt2Enabled.Name = "cbSkt2Enabled";
            this.cbSkt2Enabled.Size = new System.Drawing.Size(15, 14);
            this.cbSkt2Enabled.TabIndex = 17;
            this.cbSkt2Enabled.UseVisualStyleBackColor = true;
            this.cbSkt2Enabled.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // groupBox5
            // 
            this.groupBox5.Controls.Add(this.nudSkt1NumDecimals);
            this.groupBox5.Controls.Add(this.label24);
            this.groupBox5.Controls.Add(this.cbSkt1SoundBuzzer);
            this.groupBox5.Controls.Add(this.label23);
            this.groupBox5.Controls.Add(this.cbSkt1SoundAlarm);
            this.groupBox5.Controls.Add(this.label21);
            this.groupBox5.Controls.Add(this.cbSkt1UseLowerLimit);
            this.groupBox5.Controls.Add(this.label22);
            this.groupBox5.Controls.Add(this.nudSkt1LowerLimit);
            this.groupBox5.Controls.Add(this.label20);
            this.groupBox5.Controls.Add(this.cbSkt1UseUpperLimit);
            this.groupBox5.Controls.Add(this.label19);
            this.groupBox5.Controls.Add(this.nudSkt1UpperLimit);
            this.groupBox5.Controls.Add(this.label18);
            this.groupBox5.Controls.Add(this.nudReading1At4mA);
            this.groupBox5.Controls.Add(this.label17);
            this.groupBox5.Controls.Add(this.nudReading1At20mA);
            this.groupBox5.Controls.Add(this.label16);
            this.groupBox5.Controls.Add(this.label15);
            this.groupBox5.Controls.Add(this.tbSkt1Units);
            this.groupBox5.Controls.Add(this.label14);
            this.groupBox5.Controls.Add(this.tbSkt1Name);
            this.groupBox5.Controls.Add(this.label13);
            this.groupBox5.Controls.Add(this.cbSkt1Enabled);
            this.groupBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox5.Location = new System.Drawing.Point(3, 3);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(324, 376);
            this.groupBox5.TabIndex = 14;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "External Sensor Socket 1";
            // 
            // nudSkt1NumDecimals
            // 
            this.nudSkt1NumDecimals.Enabled = false;
            this.nudSkt1NumDecimals.Location = new System.Drawing.Point(106, 92);
            this.nudSkt1NumDecimals.Maximum = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.nudSkt1NumDecimals.Name = "nudSkt1NumDecimals";
            this.nudSkt1NumDecimals.Size = new System.Drawing.Size(82, 20);
            this.nudSkt1NumDecimals.TabIndex = 41;
            this.nudSkt1NumDecimals.ValueChanged += new System.EventHandler(this.nudSkt1NumDecimals_ValueChanged);
            // 
            // label24
            // 
            this.label24.AutoSize = true;
            this.label24.Location = new System.Drawing.Point(16, 300);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(111, 13);
            this.label24.TabIndex = 40;
            this.label24.Text = "Sound buzzer on error";
            // 
            // cbSkt1SoundBuzzer
            // 
            this.cbSkt1SoundBuzzer.AutoSize = true;
            this.cbSkt1SoundBuzzer.Enabled = false;
            this.cbSkt1SoundBuzzer.Location = new System.Drawing.Point(133, 300);
            this.cbSkt1SoundBuzzer.Name = "cbSkt1SoundBuzzer";
            this.cbSkt1SoundBuzzer.Size = new System.Drawing.Size(15, 14);
            this.cbSkt1SoundBuzzer.TabIndex = 39;
            this.cbSkt1SoundBuzzer.UseVisualStyleBackColor = true;
            // 
            // label23
            // 
            this.label23.AutoSize = true;
            this.label23.Location = new System.Drawing.Point(16, 279);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(145, 13);
            this.label23.TabIndex = 38;
            this.label23.Text = "Sound external alarm on error";
            // 
            // cbSkt1SoundAlarm
            // 
            this.cbSkt1SoundAlarm.AutoSize = true;
            this.cbSkt1SoundAlarm.Enabled = false;
            this.cbSkt1SoundAlarm.Location = new System.Drawing.Point(167, 281);
            this.cbSkt1SoundAlarm.Name = "cbSkt1SoundAlarm";
            this.cbSkt1SoundAlarm.Size = new System.Drawing.Size(15, 14);
            this.cbSkt1SoundAlarm.TabIndex = 37;
            this.cbSkt1SoundAlarm.UseVisualStyleBackColor = true;
            // 
            // label21
            // 
            this.label21.AutoSize = true;
            this.label21.Location = new System.Drawing.Point(16, 233);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(108, 13);
            this.label21.TabIndex = 36;
            this.label21.Text = "Set a lower limit alarm";
            // 
            // cbSkt1UseLowerLimit
            // 
            this.cbSkt1UseLowerLimit.AutoSize = true;
            this.cbSkt1UseLowerLimit.Enabled = false;
            this.cbSkt1UseLowerLimit.Location = new System.Drawing.Point(156, 233);
            this.cbSkt1UseLowerLimit.Name = "cbSkt1UseLowerLimit";
            this.cbSkt1UseLowerLimit.Size = new System.Drawing.Size(15, 14);
            this.cbSkt1UseLowerLimit.TabIndex = 35;
            this.cbSkt1UseLowerLimit.UseVisualStyleBackColor = true;
            this.cbSkt1UseLowerLimit.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // label22
            // 
            this.label22.AutoSize = true;
            this.label22.Location = new System.Drawing.Point(16, 255);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(108, 13);
            this.label22.TabIndex = 34;
            this.label22.Text = "Enter lower alarm limit";
            // 
            // nudSkt1LowerLimit
            // 
            this.nudSkt1LowerLimit.Enabled = false;
            this.nudSkt1LowerLimit.Location = new System.Drawing.Point(133, 253);
            this.nudSkt1LowerLimit.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudSkt1LowerLimit.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudSkt1LowerLimit.Name = "nudSkt1LowerLimit";
            this.nudSkt1LowerLimit.Size = new System.Drawing.Size(55, 20);
            this.nudSkt1LowerLimit.TabIndex = 33;
            // 
            // label20
            // 
            this.label20.AutoSize = true;
            this.label20.Location = new System.Drawing.Point(16, 182);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(116, 13);
            this.label20.TabIndex = 32;
            this.label20.Text = "Set an upper limit alarm";
            // 
            // cbSkt1UseUpperLimit
            // 
            this.cbSkt1UseUpperLimit.AutoSize = true;
            this.cbSkt1UseUpperLimit.Enabled = false;
            this.cbSkt1UseUpperLimit.Location = new System.Drawing.Point(156, 182);
            this.cbSkt1UseUpperLimit.Name = "cbSkt1UseUpperLimit";
            this.cbSkt1UseUpperLimit.Size = new System.Drawing.Size(15, 14);
            this.cbSkt1UseUpperLimit.TabIndex = 31;
            this.cbSkt1UseUpperLimit.UseVisualStyleBackColor = true;
            this.cbSkt1UseUpperLimit.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // label19
            // 
            this.label19.AutoSize = true;
            this.label19.Location = new System.Drawing.Point(16, 204);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(110, 13);
            this.label19.TabIndex = 30;
            this.label19.Text = "Enter upper alarm limit";
            // 
            // nudSkt1UpperLimit
            // 
            this.nudSkt1UpperLimit.Enabled = false;
            this.nudSkt1UpperLimit.Location = new System.Drawing.Point(133, 202);
            this.nudSkt1UpperLimit.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudSkt1UpperLimit.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudSkt1UpperLimit.Name = "nudSkt1UpperLimit";
            this.nudSkt1UpperLimit.Size = new System.Drawing.Size(55, 20);
            this.nudSkt1UpperLimit.TabIndex = 29;
            // 
            // label18
            // 
            this.label18.AutoSize = true;
            this.label18.Location = new System.Drawing.Point(16, 148);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(83, 13);
            this.label18.TabIndex = 28;
            this.label18.Text = "Reading at 4mA";
            // 
            // nudReading1At4mA
            // 
            this.nudReading1At4mA.Enabled = false;
            this.nudReading1At4mA.Location = new System.Drawing.Point(111, 146);
            this.nudReading1At4mA.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudReading1At4mA.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudReading1At4mA.Name = "nudReading1At4mA";
            this.nudReading1At4mA.Size = new System.Drawing.Size(77, 20);
            this.nudReading1At4mA.TabIndex = 27;
            // 
            // label17
            // 
            this.label17.AutoSize = true;
            this.label17.Location = new System.Drawing.Point(16, 122);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(89, 13);
            this.label17.TabIndex = 26;
            this.label17.Text = "Reading at 20mA";
            // 
            // nudReading1At20mA
            // 
            this.nudReading1At20mA.Enabled = false;
            this.nudReading1At20mA.Location = new System.Drawing.Point(111, 120);
            this.nudReading1At20mA.Maximum = new decimal(new int[] {
            32100,
            0,
            0,
            0});
            this.nudReading1At20mA.Minimum = new decimal(new int[] {
            32100,
            0,
            0,
            -2147483648});
            this.nudReading1At20mA.Name = "nudReading1At20mA";
            this.nudReading1At20mA.Size = new System.Drawing.Size(77, 20);
            this.nudReading1At20mA.TabIndex = 25;
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Location = new System.Drawing.Point(16, 94);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(79, 13);
            this.label16.TabIndex = 24;
            this.label16.Text = "Decimal places";
            // 
            // label15
            // 
            this.label15.AutoSize = true;
            this.label15.Location = new System.Drawing.Point(16, 68);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(82, 13);
            this.label15.TabIndex = 22;
            this.label15.Text = "Parameter Units";
            // 
            // tbSkt1Units
            // 
            this.tbSkt1Units.Enabled = false;
            this.tbSkt1Units.Location = new System.Drawing.Point(106, 65);
            this.tbSkt1Units.MaxLength = 5;
            this.tbSkt1Units.Name = "tbSkt1Units";
            this.tbSkt1Units.Size = new System.Drawing.Size(82, 20);
            this.tbSkt1Units.TabIndex = 21;
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Location = new System.Drawing.Point(16, 42);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(86, 13);
            this.label14.TabIndex = 20;
            this.label14.Text = "Parameter Name";
            // 
            // tbSkt1Name
            // 
            this.tbSkt1Name.Enabled = false;
            this.tbSkt1Name.Location = new System.Drawing.Point(106, 39);
            this.tbSkt1Name.MaxLength = 10;
            this.tbSkt1Name.Name = "tbSkt1Name";
            this.tbSkt1Name.Size = new System.Drawing.Size(82, 20);
            this.tbSkt1Name.TabIndex = 19;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(16, 16);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(86, 13);
            this.label13.TabIndex = 18;
            this.label13.Text = "Enable Socket 1";
            // 
            // cbSkt1Enabled
            // 
            this.cbSkt1Enabled.AutoSize = true;
            this.cbSkt1Enabled.Location = new System.Drawing.Point(106, 16);
            this.cbSkt1Enabled.Name = "cbSkt1Enabled";
            this.cbSkt1Enabled.Size = new System.Drawing.Size(15, 14);
            this.cbSkt1Enabled.TabIndex = 17;
            this.cbSkt1Enabled.UseVisualStyleBackColor = true;
            this.cbSkt1Enabled.CheckedChanged += new System.EventHandler(this.UpdateAlarmLimitBoxes);
            // 
            // lblSerial
            // 
            this.lblSerial.AutoSize = true;
            this.lblSerial.Location = new System.Drawing.Point(70, 70);
            this.lblSerial.Name = "lblSerial";
            this.lblSerial.Size = new System.Drawing.Size(19, 13);
            this.lblSerial.TabIndex = 6;
            this.lblSerial.Text = "??";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(18, 70);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(46, 13);
            this.label7.TabIndex = 5;
            this.label7.Text = "Serial #:";
            // 
            // lblHWVer
            // 
            this.lblHWVer.AutoSize = true;
            this.lblHWVer.Location = new System.Drawing.Point(70, 46);
            this.lblHWVer.Name = "lblHWVer";
            this.lblHWVer.Size = new System.Drawing.Size(19, 13);
            this.lblHWVer.TabIndex = 4;
            this.lblHWVer.Text = "??";
            // 
            // lblFWVer
            // 
            this.lblFWVer.AutoSize = true;
            this.lblFWVer.Location = new System.Drawing.Point(70, 24);
            this.lblFWVer.Name = "lblFWVer";
            this.lblFWVer.Size = new System.Drawing.Size(19, 13);
            this.lblFWVer.TabIndex = 3;
            this.lblFWVer.Text = "??";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(18, 46);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(48, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "HW Ver:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(18, 24);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(46, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "FW Ver:";
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.lblSerial);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.lblFWVer);
            this.groupBox1.Controls.Add(this.lblHWVer);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(203, 86);
            this.groupBox1.TabIndex = 2;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Device Info";
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(250, 60);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(100, 23);
            this.button1.TabIndex = 3;
            this.button1.Text = "Write to F6100";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.Write_Click);
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tpGeneral);
            this.tabControl1.Controls.Add(this.tpInternal);
            this.tabControl1.Controls.Add(this.tpExternal1);
            this.tabControl1.Controls.Add(this.tpExternal2);
            this.tabControl1.Location = new System.Drawing.Point(12, 104);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(338, 408);
            this.tabControl1.TabIndex = 4;
            // 
            // tpGeneral
            // 
            this.tpGeneral.Controls.Add(this.groupBox8);
            this.tpGeneral.Location = new System.Drawing.Point(4, 22);
            this.tpGeneral.Name = "tpGeneral";
            this.tpGeneral.Padding = new System.Windows.Forms.Padding(3);
            this.tpGeneral.Size = new System.Drawing.Size(330, 382);
            this.tpGeneral.TabIndex = 0;
            this.tpGeneral.Text = "General";
            this.tpGeneral.UseVisualStyleBackColor = true;
            // 
            // groupBox8
            // 
            this.groupBox8.Controls.Add(this.groupBox2);
            this.groupBox8.Controls.Add(this.cbWhenToRemind);
            this.groupBox8.Controls.Add(this.label39);
            this.groupBox8.Controls.Add(this.label6);
            this.groupBox8.Controls.Add(this.cbSoundBuzzerIfMainsFails);
            this.groupBox8.Controls.Add(this.label38);
            this.groupBox8.Controls.Add(this.nudDimTimeout);
            this.groupBox8.Controls.Add(this.label37);
            this.groupBox8.Controls.Add(this.cbDimBacklight);
            this.groupBox8.Controls.Add(this.cbWhenToAlarm);
            this.groupBox8.Controls.Add(this.groupBox4);
            this.groupBox8.Controls.Add(this.label8);
            this.groupBox8.Controls.Add(this.groupBox3);
            this.groupBox8.Controls.Add(this.cbMinsPerReminder);
            this.groupBox8.Controls.Add(this.label5);
            this.groupBox8.Controls.Add(this.cbMinutesPerReading);
            this.groupBox8.Controls.Add(this.label4);
            this.groupBox8.Controls.Add(this.nudCommissionDelay);
            this.groupBox8.Controls.Add(this.label3);
            this.groupBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox8.Location = new System.Drawing.Point(3, 3);
            this.groupBox8.Name = "groupBox8";
            this.groupBox8.Size = new System.Drawing.Size(324, 376);
            this.groupBox8.TabIndex = 0;
            this.groupBox8.TabStop = false;
            this.groupBox8.Text = "General";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.label51);
            this.groupBox2.Controls.Add(this.label50);
            this.groupBox2.Controls.Add(this.nudUnderPressureSeconds);
            this.groupBox2.Controls.Add(this.cbInvertGasAlarm);
            this.groupBox2.Controls.Add(this.cbInvertExtAlarm);
            this.groupBox2.Location = new System.Drawing.Point(6, 307);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(306, 63);
            this.groupBox2.TabIndex = 43;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Applied only if firmware Ver 1.20 or newer";
            // 
            // label51
            // 
            this.label51.AutoSize = true;
            this.label51.Location = new System.Drawing.Point(9, 43);
            this.label51.Name = "label51";
            this.label51.Size = new System.Drawing.Size(129, 13);
            this.label51.TabIndex = 43;
            this.label51.Text = "Alarm if under pressure for";
            // 
            // label50
            // 
            this.label50.AutoSize = true;
            this.label50.Location = new System.Drawing.Point(192, 43);
            this.label50.Name = "label50";
            this.label50.Size = new System.Drawing.Size(105, 13);
            this.label50.TabIndex = 42;
            this.label50.Text = "seconds while online";
            // 
            // nudUnderPressureSeconds
            // 
            this.nudUnderPressureSeconds.Location = new System.Drawing.Point(139, 41);
            this.nudUnderPressureSeconds.Maximum = new decimal(new int[] {
            240,
            0,
            0,
            0});
            this.nudUnderPressureSeconds.Name = "nudUnderPressureSeconds";
            this.nudUnderPressureSeconds.Size = new System.Drawing.Size(47, 20);
            this.nudUnderPressureSeconds.TabIndex = 41;
            // 
            // cbInvertGasAlarm
            // 
            this.cbInvertGasAlarm.AutoSize = true;
            this.cbInvertGasAlarm.Location = new System.Drawing.Point(160, 21);
            this.cbInvertGasAlarm.Name = "cbInvertGasAlarm";
            this.cbInvertGasAlarm.Size = new System.Drawing.Size(104, 17);
            this.cbInvertGasAlarm.TabIndex = 1;
            this.cbInvertGasAlarm.Text = "Invert Gas Alarm";
            this.cbInvertGasAlarm.UseVisualStyleBackColor = true;
            // 
            // cbInvertExtAlarm
            // 
            this.cbInvertExtAlarm.AutoSize = true;
            this.cbInvertExtAlarm.Location = new System.Drawing.Point(12, 21);
            this.cbInvertExtAlarm.Name = "cbInvertExtAlarm";
            this.cbInvertExtAlarm.Size = new System.Drawing.Size(100, 17);
            this.cbInvertExtAlarm.TabIndex = 0;
            this.cbInvertExtAlarm.Text = "Invert Ext Alarm";
            this.cbInvertExtAlarm.UseVisualStyleBackColor = true;
            // 
            // cbWhenToRemind
            // 
            this.cbWhenToRemind.FormattingEnabled = true;
            this.cbWhenToRemind.Items.AddRange(new object[] {
            "Any time",
            "Working hours only"});
            this.cbWhenToRemind.Location = new System.Drawing.Point(119, 171);
            this.cbWhenToRemind.Name = "cbWhenToRemind";
            this.cbWhenToRemind.Size = new System.Drawing.Size(121, 21);
            this.cbWhenToRemind.TabIndex = 33;
            this.cbWhenToRemind.Text = "Working hours only";
            // 
            // label39
            // 
            this.label39.AutoSize = true;
            this.label39.Location = new System.Drawing.Point(7, 149);
            this.label39.Name = "label39";
            this.label39.Size = new System.Drawing.Size(131, 13);
            this.label39.TabIndex = 42;
            this.label39.Text = "Sound buzzer if mains fails";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(7, 174);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(106, 13);
            this.label6.TabIndex = 31;
            this.label6.Text = "Remind about oil test";
            // 
            // cbSoundBuzzerIfMainsFails
            // 
            this.cbSoundBuzzerIfMainsFails.AutoSize = true;
            this.cbSoundBuzzerIfMainsFails.Location = new System.Drawing.Point(141, 149);
            this.cbSoundBuzzerIfMainsFails.Name = "cbSoundBuzzerIfMainsFails";
            this.cbSoundBuzzerIfMainsFails.Size = new System.Drawing.Size(15, 14);
            this.cbSoundBuzzerIfMainsFails.TabIndex = 41;
            this.cbSoundBuzzerIfMainsFails.UseVisualStyleBackColor = true;
            // 
            // label38
            // 
            this.label38.AutoSize = true;
            this.label38.Location = new System.Drawing.Point(236, 123);
            this.label38.Name = "label38";
            this.label38.Size = new System.Drawing.Size(43, 13);
            this.label38.TabIndex = 40;
            this.label38.Text = "minutes";
            // 
            // nudDimTimeout
            // 
            this.nudDimTimeout.Enabled = false;
            this.nudDimTimeout.Location = new System.Drawing.Point(183, 120);
            this.nudDimTimeout.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.nudDimTimeout.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudDimTimeout.Name = "nudDimTimeout";
            this.nudDimTimeout.Size = new System.Drawing.Size(47, 20);
            this.nudDimTimeout.TabIndex = 39;
            this.nudDimTimeout.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // label37
            // 
            this.label37.AutoSize = true;
            this.label37.Location = new System.Drawing.Point(7, 123);
            this.label37.Name = "label37";
            this.label37.Size = new System.Drawing.Size(142, 13);
            this.label37.TabIndex = 38;
            this.label37.Text = "Dim backlight after x minutes";
            // 
            // cbDimBacklight
            // 
            this.cbDimBacklight.AutoSize = true;
            this.cbDimBacklight.Location = new System.Drawing.Point(153, 122);
            this.cbDimBacklight.Name = "cbDimBacklight";
            this.cbDimBacklight.Size = new System.Drawing.Size(15, 14);
            this.cbDimBacklight.TabIndex = 37;
            this.cbDimBacklight.UseVisualStyleBackColor = true;
            this.cbDimBacklight.CheckedChanged += new System.EventHandler(this.cbDimBacklight_CheckedChanged);
            // 
            // cbWhenToAlarm
            // 
            this.cbWhenToAlarm.FormattingEnabled = true;
            this.cbWhenToAlarm.Items.AddRange(new object[] {
            "Any time",
            "Working hours only"});
            this.cbWhenToAlarm.Location = new System.Drawing.Point(119, 200);
            this.cbWhenToAlarm.Name = "cbWhenToAlarm";
            this.cbWhenToAlarm.Size = new System.Drawing.Size(121, 21);
            this.cbWhenToAlarm.TabIndex = 36;
            this.cbWhenToAlarm.Text = "Working hours only";
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.chkDewpointShowAtPressure);
            this.groupBox4.Controls.Add(this.rbShowH2OAsDewpoint);
            this.groupBox4.Controls.Add(this.rbShowH2OAsMGPERM3);
            this.groupBox4.Location = new System.Drawing.Point(6, 224);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(186, 79);
            this.groupBox4.TabIndex = 34;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "H2O Test Options";
            // 
            // chkDewpointShowAtPressure
            // 
            this.chkDewpointShowAtPressure.AutoSize = true;
            this.chkDewpointShowAtPressure.Location = new System.Drawing.Point(51, 59);
            this.chkDewpointShowAtPressure.Name = "chkDewpointShowAtPressure";
            this.chkDewpointShowAtPressure.Size = new System.Drawing.Size(108, 17);
            this.chkDewpointShowAtPressure.TabIndex = 22;
            this.chkDewpointShowAtPressure.Text = "Show at pressure";
            this.chkDewpointShowAtPressure.UseVisualStyleBackColor = true;
            this.chkDewpointShowAtPressure.CheckedChanged += new System.EventHandler(this.chkDewpointShowAtPressure_CheckedChanged);
            // 
            // rbShowH2OAsDewpoint
            // 
            this.rbShowH2OAsDewpoint.AutoSize = true;
            this.rbShowH2OAsDewpoint.Checked = true;
            this.rbShowH2OAsDewpoint.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.rbShowH2OAsDewpoint.Location = new System.Drawing.Point(19, 38);
            this.rbShowH2OAsDewpoint.Name = "rbShowH2OAsDewpoint";
            this.rbShowH2OAsDewpoint.Size = new System.Drawing.Size(140, 19);
            this.rbShowH2OAsDewpoint.TabIndex = 1;
            this.rbShowH2OAsDewpoint.TabStop = true;
            this.rbShowH2OAsDewpoint.Text = "Show H‚ O as Dewpoint";
            this.rbShowH2OAsDewpoint.UseVisualStyleBackColor = true;
            // 
            // rbShowH2OAsMGPERM3
            // 
            this.rbShowH2OAsMGPERM3.AutoSize = true;
            this.rbShowH2OAsMGPERM3.Font = new System.Drawing.Font("Arial Unicode MS", 8.25F);
            this.rbShowH2OAsMGPERM3.Location = new System.Drawing.Point(19, 19);
            this.rbShowH2OAsMGPERM3.Name = "rbShowH2OAsMGPERM3";
            this.rbShowH2OAsMGPERM3.Size = new System.Drawing.Size(124, 19);
            this.rbShowH2OAsMGPERM3.TabIndex = 0;
            this.rbShowH2OAsMGPERM3.Text = "Show H‚ O as mg/m³";
            this.rbShowH2OAsMGPERM3.UseVisualStyleBackColor = true;
            this.rbShowH2OAsMGPERM3.CheckedChanged += new System.EventHandler(this.rbShowH2OAsMGPERM3_CheckedChanged);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(7, 203);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(113, 13);
            this.label8.TabIndex = 35;
            this.label8.Text = "Alert on error condition";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.label10);
            this.groupBox3.Controls.Add(this.dtpEndTime);
            this.groupBox3.Controls.Add(this.label9);
            this.groupBox3.Controls.Add(this.dtpStartTime);
            this.groupBox3.Location = new System.Drawing.Point(202, 227);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(110, 78);
            this.groupBox3.TabIndex = 32;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Working Hours";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(6, 46);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(26, 13);
            this.label10.TabIndex = 13;
            this.label10.Text = "End";
            // 
            // dtpEndTime
            // 
            this.dtpEndTime.CustomFormat = "HH:mm";
            this.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtpEndTime.Location = new System.Drawing.Point(41, 42);
            this.dtpEndTime.Name = "dtpEndTime";
            this.dtpEndTime.ShowUpDown = true;
            this.dtpEndTime.Size = new System.Drawing.Size(59, 20);
            this.dtpEndTime.TabIndex = 12;
            this.dtpEndTime.Value = new System.DateTime(2012, 5, 28, 17, 0, 0, 0);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(6, 20);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(29, 13);
            this.label9.TabIndex = 11;
            this.label9.Text = "Start";
            // 
            // dtpStartTime
            // 
            this.dtpStartTime.CustomFormat = "HH:mm";
            this.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtpStartTime.Location = new System.Drawing.Point(41, 16);
            this.dtpStartTime.Name = "dtpStartTime";
            this.dtpStartTime.ShowUpDown = true;
            this.dtpStartTime.Size = new System.Drawing.Size(59, 20);
            this.dtpStartTime.TabIndex = 10;
            this.dtpStartTime.Value = new System.DateTime(2012, 5, 28, 9, 0, 0, 0);
            // 
            // cbMinsPerReminder
            // 
            this.cbMinsPerReminder.FormattingEnabled = true;
            this.cbMinsPerReminder.Items.AddRange(new object[] {
            "Never Remind",
            "Three Monthly (90 days)",
            "Monthly (30 days)",
            "Weekly",
            "Daily",
            "Hourly"});
            this.cbMinsPerReminder.Location = new System.Drawing.Point(166, 87);
            this.cbMinsPerReminder.Name = "cbMinsPerReminder";
            this.cbMinsPerReminder.Size = new System.Drawing.Size(146, 21);
            this.cbMinsPerReminder.TabIndex = 30;
            this.cbMinsPerReminder.Text = "Never Remind";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(7, 90);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(161, 13);
            this.label5.TabIndex = 29;
            this.label5.Text = "Time between Oil Test reminders";
            // 
            // cbMinutesPerReading
            // 
            this.cbMinutesPerReading.FormattingEnabled = true;
            this.cbMinutesPerReading.Items.AddRange(new object[] {
            "60",
            "30",
            "15",
            "5",
            "2"});
            this.cbMinutesPerReading.Location = new System.Drawing.Point(166, 56);
            this.cbMinutesPerReading.Name = "cbMinutesPerReading";
            this.cbMinutesPerReading.Size = new System.Drawing.Size(64, 21);
            this.cbMinutesPerReading.TabIndex = 28;
            this.cbMinutesPerReading.Text = "60";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(7, 59);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(132, 13);
            this.label4.TabIndex = 27;
            this.label4.Text = "Datalogging Interval (mins)";
            // 
            // nudCommissionDelay
            // 
            this.nudCommissionDelay.Location = new System.Drawing.Point(166, 25);
            this.nudCommissionDelay.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.nudCommissionDelay.Name = "nudCommissionDelay";
            this.nudCommissionDelay.Size = new System.Drawing.Size(64, 20);
            this.nudCommissionDelay.TabIndex = 26;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(7, 27);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(134, 13);
            this.label3.TabIndex = 25;
            this.label3.Text = "Commissioning delay (mins)";
            // 
            // tpInternal
            // 
            this.tpInternal.Controls.Add(this.groupBox7);
            this.tpInternal.Location = new System.Drawing.Point(4, 22);
            this.tpInternal.Name = "tpInternal";
            this.tpInternal.Padding = new System.Windows.Forms.Padding(3);
            this.tpInternal.Size = new System.Drawing.Size(330, 382);
            this.tpInternal.TabIndex = 1;
            this.tpInternal.Text = "Internal Sensors";
            this.tpInternal.UseVisualStyleBackColor = true;
            // 
            // tpExternal1
            // 
            this.tpExternal1.Controls.Add(this.groupBox5);
            this.tpExternal1.Location = new System.Drawing.Point(4, 22);
            this.tpExternal1.Name = "tpExternal1";
            this.tpExternal1.Padding = new System.Windows.Forms.Padding(3);
            this.tpExternal1.Size = new System.Drawing.Size(330, 382);
            this.tpExternal1.TabIndex = 2;
            this.tpExternal1.Text = "Ext Socket 1";
            this.tpExternal1.UseVisualStyleBackColor = true;
            // 
            // tpExternal2
            // 
            this.tpExternal2.Controls.Add(this.groupBox6);
            this.tpExternal2.Location = new System.Drawing.Point(4, 22);
            this.tpExternal2.Name = "tpExternal2";
            this.tpExternal2.Padding = new System.Windows.Forms.Padding(3);
            this.tpExternal2.Size = new System.Drawing.Size(330, 382);
            this.tpExternal2.TabIndex = 3;
            this.tpExternal2.Text = "Ext Socket 2";
            this.tpExternal2.UseVisualStyleBackColor = true;
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(360, 524);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.btnFindF5E);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "MainForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "F6100 Online Config";
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudDewMin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudDewMax)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudH2OMax)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudO2Min)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudO2Max)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCO2Max)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCOMax)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudAlarmHoldoff)).EndInit();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2NumDecimals)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2LowerLimit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt2UpperLimit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading2At4mA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading2At20mA)).EndInit();
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1NumDecimals)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1LowerLimit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudSkt1UpperLimit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading1At4mA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudReading1At20mA)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tpGeneral.ResumeLayout(false);
            this.groupBox8.ResumeLayout(false);
            this.groupBox8.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudUnderPressureSeconds)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudDimTimeout)).EndInit();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudCommissionDelay)).EndInit();
            this.tpInternal.ResumeLayout(false);
            this.tpExternal1.ResumeLayout(false);
            this.tpExternal2.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion

        private System.Windows.Forms.Button btnFindF5E;
        private System.Windows.Forms.Label lblHWVer;
        private System.Windows.Forms.Label lblFWVer;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblSerial;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.CheckBox cbBeepOnError;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.CheckBox cbAlarmOnError;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.TextBox tbSkt1Name;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.NumericUpDown nudReading1At20mA;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.TextBox tbSkt1Units;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.CheckBox cbSkt1Enabled;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.NumericUpDown nudReading1At4mA;
        private System.Windows.Forms.Label label23;
        private System.Windows.Forms.CheckBox cbSkt1SoundAlarm;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.CheckBox cbSkt1UseLowerLimit;
        private System.Windows.Forms.Label label22;
        private System.Windows.Forms.NumericUpDown nudSkt1LowerLimit;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.CheckBox cbSkt1UseUpperLimit;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.NumericUpDown nudSkt1UpperLimit;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.Label label25;
        private System.Windows.Forms.CheckBox cbSkt2SoundBuzzer;
        private System.Windows.Forms.Label label26;
        private System.Windows.Forms.CheckBox cbSkt2SoundAlarm;
        private System.Windows.Forms.Label label27;
        private System.Windows.Forms.CheckBox cbSkt2UseLowerLimit;
        private System.Windows.Forms.Label label28;
        private System.Windows.Forms.NumericUpDown nudSkt2LowerLimit;
        private System.Windows.Forms.Label label29;
        private System.Windows.Forms.CheckBox cbSkt2UseUpperLimit;
        private System.Windows.Forms.Label label30;
        private System.Windows.Forms.NumericUpDown nudSkt2UpperLimit;
        private System.Windows.Forms.Label label31;
        private System.Windows.Forms.NumericUpDown nudReading2At4mA;
        private System.Windows.Forms.Label label32;
        private System.Windows.Forms.NumericUpDown nudReading2At20mA;
        private System.Windows.Forms.Label label33;
        private System.Windows.Forms.Label label34;
        private System.Windows.Forms.TextBox tbSkt2Units;
        private System.Windows.Forms.Label label35;
        private System.Windows.Forms.TextBox tbSkt2Name;
        private System.Windows.Forms.Label label36;
        private System.Windows.Forms.CheckBox cbSkt2Enabled;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.CheckBox cbSkt1SoundBuzzer;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.NumericUpDown nudAlarmHoldoff;
        private System.Windows.Forms.Label label40;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.Label label41;
        private System.Windows.Forms.NumericUpDown nudCOMax;
        private System.Windows.Forms.Label label42;
        private System.Windows.Forms.NumericUpDown nudCO2Max;
        private System.Windows.Forms.Label label45;
        private System.Windows.Forms.NumericUpDown nudH2OMax;
        private System.Windows.Forms.Label label44;
        private System.Windows.Forms.NumericUpDown nudO2Min;
        private System.Windows.Forms.Label label43;
        private System.Windows.Forms.NumericUpDown nudO2Max;
        private System.Windows.Forms.Label label48;
        private System.Windows.Forms.Label label47;
        private System.Windows.Forms.NumericUpDown nudDewMin;
        private System.Windows.Forms.Label label46;
        private System.Windows.Forms.NumericUpDown nudDewMax;
        private System.Windows.Forms.ComboBox cbStandardLimits;
        private System.Windows.Forms.Label label49;
        private System.Windows.Forms.NumericUpDown nudSkt2NumDecimals;
        private System.Windows.Forms.NumericUpDown nudSkt1NumDecimals;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tpGeneral;
        private System.Windows.Forms.GroupBox groupBox8;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.CheckBox cbInvertGasAlarm;
        private System.Windows.Forms.CheckBox cbInvertExtAlarm;
        private System.Windows.Forms.ComboBox cbWhenToRemind;
        private System.Windows.Forms.Label label39;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.CheckBox cbSoundBuzzerIfMainsFails;
        private System.Windows.Forms.Label label38;
        private System.Windows.Forms.NumericUpDown nudDimTimeout;
        private System.Windows.Forms.Label label37;
        private System.Windows.Forms.CheckBox cbDimBacklight;
        private System.Windows.Forms.ComboBox cbWhenToAlarm;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.CheckBox chkDewpointShowAtPressure;
        private System.Windows.Forms.RadioButton rbShowH2OAsDewpoint;
        private System.Windows.Forms.RadioButton rbShowH2OAsMGPERM3;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.DateTimePicker dtpEndTime;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.DateTimePicker dtpStartTime;
        private System.Windows.Forms.ComboBox cbMinsPerReminder;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.ComboBox cbMinutesPerReading;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.NumericUpDown nudCommissionDelay;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TabPage tpInternal;
        private System.Windows.Forms.TabPage tpExternal1;
        private System.Windows.Forms.TabPage tpExternal2;
        private System.Windows.Forms.Label label51;
        private System.Windows.Forms.Label label50;
        private System.Windows.Forms.NumericUpDown nudUnderPressureSeconds;
    }
}
