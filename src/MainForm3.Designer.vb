' The controls of MainForm3, the options dialog shown while a corpus is imported. The first commit
' has no InitializeComponent for it: its constructor calls InitializeControls, written here from
' the controls the code uses. Captions come from the Load handler (InitializeForm); no resources.
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeControls()
        Me._components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Group1 = New System.Windows.Forms.GroupBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MeasureComboBox = New System.Windows.Forms.ComboBox()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PreliminaryLabel = New System.Windows.Forms.Label()
        Me.StopWordOptionComboBox = New System.Windows.Forms.ComboBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ShowMoreButton = New System.Windows.Forms.Button()
        Me.Group2 = New System.Windows.Forms.GroupBox()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.SampleOption2 = New System.Windows.Forms.RadioButton()
        Me.Option5 = New System.Windows.Forms.RadioButton()
        Me.SimpleOption1 = New System.Windows.Forms.RadioButton()
        Me.SimpleOption2 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Group3 = New System.Windows.Forms.GroupBox()
        Me.EstimatedTimeOption = New System.Windows.Forms.RadioButton()
        Me.Option7 = New System.Windows.Forms.RadioButton()
        Me.Option8 = New System.Windows.Forms.RadioButton()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Group4 = New System.Windows.Forms.GroupBox()
        Me.Option9 = New System.Windows.Forms.RadioButton()
        Me.Option10 = New System.Windows.Forms.RadioButton()
        Me.Option11 = New System.Windows.Forms.RadioButton()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Group5 = New System.Windows.Forms.GroupBox()
        Me.Option12 = New System.Windows.Forms.RadioButton()
        Me.Option13 = New System.Windows.Forms.RadioButton()
        Me.SubstituteTextBox = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.TwitterGroupBox = New System.Windows.Forms.GroupBox()
        Me.TwitterOptionOneRadio = New System.Windows.Forms.RadioButton()
        Me.TwitterOptionTwoRadio = New System.Windows.Forms.RadioButton()
        Me.TwitterLabelOne = New System.Windows.Forms.Label()
        Me.TwitterLabelTwo = New System.Windows.Forms.Label()
        Me.AutomaticGroupBox = New System.Windows.Forms.GroupBox()
        Me.CriterionLabel = New System.Windows.Forms.Label()
        Me.OptionKeyZeroRadio = New System.Windows.Forms.RadioButton()
        Me.OptionKeyOneRadio = New System.Windows.Forms.RadioButton()
        Me.OptionKeyTwoRadio = New System.Windows.Forms.RadioButton()
        Me.TfLabel = New System.Windows.Forms.Label()
        Me.ChiLabel = New System.Windows.Forms.Label()
        Me.OccurrenceLabel = New System.Windows.Forms.Label()
        Me.FactorUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Limit500Label = New System.Windows.Forms.Label()
        Me.LowerThresholdLabel = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Group1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group5.SuspendLayout()
        Me.OptionsGroupBox.SuspendLayout()
        Me.TwitterGroupBox.SuspendLayout()
        Me.AutomaticGroupBox.SuspendLayout()
        CType(Me.FactorUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Group1
        '
        Me.Group1.Controls.Add(Me.Text1)
        Me.Group1.Controls.Add(Me.Label1)
        Me.Group1.Controls.Add(Me.Label2)
        Me.Group1.Controls.Add(Me.Label3)
        Me.Group1.Controls.Add(Me.Label4)
        Me.Group1.Controls.Add(Me.Label5)
        Me.Group1.Controls.Add(Me.Label6)
        Me.Group1.Controls.Add(Me.Label7)
        Me.Group1.Controls.Add(Me.Label8)
        Me.Group1.Controls.Add(Me.Label9)
        Me.Group1.Controls.Add(Me.Label10)
        Me.Group1.Controls.Add(Me.Label11)
        Me.Group1.Controls.Add(Me.Label12)
        Me.Group1.Controls.Add(Me.MeasureComboBox)
        Me.Group1.Controls.Add(Me.Option1)
        Me.Group1.Controls.Add(Me.Option2)
        Me.Group1.Controls.Add(Me.Label14)
        Me.Group1.Controls.Add(Me.PreliminaryLabel)
        Me.Group1.Controls.Add(Me.StopWordOptionComboBox)
        Me.Group1.Controls.Add(Me.Picture1)
        Me.Group1.Location = New System.Drawing.Point(8, 8)
        Me.Group1.Name = "Group1"
        Me.Group1.Size = New System.Drawing.Size(644, 184)
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(8, 16)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(628, 20)
        Me.Text1.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 16)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 16)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 16)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 16)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(216, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(216, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(216, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(216, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(216, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(216, 132)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 16)
        '
        'MeasureComboBox
        '
        Me.MeasureComboBox.Location = New System.Drawing.Point(430, 40)
        Me.MeasureComboBox.Name = "MeasureComboBox"
        Me.MeasureComboBox.Size = New System.Drawing.Size(206, 21)
        Me.MeasureComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Option1
        '
        Me.Option1.Location = New System.Drawing.Point(430, 66)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(100, 20)
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(536, 66)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(100, 20)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(430, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(206, 16)
        '
        'PreliminaryLabel
        '
        Me.PreliminaryLabel.Location = New System.Drawing.Point(430, 110)
        Me.PreliminaryLabel.Name = "PreliminaryLabel"
        Me.PreliminaryLabel.Size = New System.Drawing.Size(206, 16)
        '
        'StopWordOptionComboBox
        '
        Me.StopWordOptionComboBox.Location = New System.Drawing.Point(430, 90)
        Me.StopWordOptionComboBox.Name = "StopWordOptionComboBox"
        Me.StopWordOptionComboBox.Size = New System.Drawing.Size(206, 21)
        Me.StopWordOptionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StopWordOptionComboBox.Visible = False
        '
        'Picture1
        '
        Me.Picture1.Location = New System.Drawing.Point(330, 140)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(32, 32)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 200)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 26)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(96, 200)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 26)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(184, 200)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 26)
        '
        'ShowMoreButton
        '
        Me.ShowMoreButton.Location = New System.Drawing.Point(540, 200)
        Me.ShowMoreButton.Name = "ShowMoreButton"
        Me.ShowMoreButton.Size = New System.Drawing.Size(112, 26)
        Me.ShowMoreButton.Visible = False
        '
        'Group2
        '
        Me.Group2.Controls.Add(Me.Option3)
        Me.Group2.Controls.Add(Me.SampleOption2)
        Me.Group2.Controls.Add(Me.Option5)
        Me.Group2.Controls.Add(Me.SimpleOption1)
        Me.Group2.Controls.Add(Me.SimpleOption2)
        Me.Group2.Controls.Add(Me.Label15)
        Me.Group2.Controls.Add(Me.Label16)
        Me.Group2.Controls.Add(Me.Label17)
        Me.Group2.Controls.Add(Me.Label18)
        Me.Group2.Location = New System.Drawing.Point(8, 240)
        Me.Group2.Name = "Group2"
        Me.Group2.Size = New System.Drawing.Size(320, 130)
        '
        'Option3
        '
        Me.Option3.Location = New System.Drawing.Point(8, 18)
        Me.Option3.Name = "Option3"
        Me.Option3.Size = New System.Drawing.Size(156, 20)
        '
        'SampleOption2
        '
        Me.SampleOption2.Location = New System.Drawing.Point(8, 40)
        Me.SampleOption2.Name = "SampleOption2"
        Me.SampleOption2.Size = New System.Drawing.Size(156, 20)
        '
        'Option5
        '
        Me.Option5.Location = New System.Drawing.Point(8, 62)
        Me.Option5.Name = "Option5"
        Me.Option5.Size = New System.Drawing.Size(156, 20)
        '
        'SimpleOption1
        '
        Me.SimpleOption1.Location = New System.Drawing.Point(8, 84)
        Me.SimpleOption1.Name = "SimpleOption1"
        Me.SimpleOption1.Size = New System.Drawing.Size(156, 20)
        '
        'SimpleOption2
        '
        Me.SimpleOption2.Location = New System.Drawing.Point(8, 106)
        Me.SimpleOption2.Name = "SimpleOption2"
        Me.SimpleOption2.Size = New System.Drawing.Size(156, 20)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(170, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(142, 16)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(170, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(142, 16)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(170, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(142, 16)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(170, 86)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(142, 16)
        '
        'Group3
        '
        Me.Group3.Controls.Add(Me.EstimatedTimeOption)
        Me.Group3.Controls.Add(Me.Option7)
        Me.Group3.Controls.Add(Me.Option8)
        Me.Group3.Controls.Add(Me.Label19)
        Me.Group3.Controls.Add(Me.Label20)
        Me.Group3.Controls.Add(Me.Label21)
        Me.Group3.Controls.Add(Me.Label22)
        Me.Group3.Location = New System.Drawing.Point(336, 240)
        Me.Group3.Name = "Group3"
        Me.Group3.Size = New System.Drawing.Size(316, 130)
        '
        'EstimatedTimeOption
        '
        Me.EstimatedTimeOption.Location = New System.Drawing.Point(8, 18)
        Me.EstimatedTimeOption.Name = "EstimatedTimeOption"
        Me.EstimatedTimeOption.Size = New System.Drawing.Size(156, 20)
        '
        'Option7
        '
        Me.Option7.Location = New System.Drawing.Point(8, 40)
        Me.Option7.Name = "Option7"
        Me.Option7.Size = New System.Drawing.Size(156, 20)
        '
        'Option8
        '
        Me.Option8.Location = New System.Drawing.Point(8, 62)
        Me.Option8.Name = "Option8"
        Me.Option8.Size = New System.Drawing.Size(156, 20)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(170, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(138, 16)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(170, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(138, 16)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(170, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(138, 16)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(170, 86)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(138, 16)
        '
        'Group4
        '
        Me.Group4.Controls.Add(Me.Option9)
        Me.Group4.Controls.Add(Me.Option10)
        Me.Group4.Controls.Add(Me.Option11)
        Me.Group4.Controls.Add(Me.Label23)
        Me.Group4.Controls.Add(Me.Label24)
        Me.Group4.Controls.Add(Me.Label25)
        Me.Group4.Controls.Add(Me.Label26)
        Me.Group4.Location = New System.Drawing.Point(8, 376)
        Me.Group4.Name = "Group4"
        Me.Group4.Size = New System.Drawing.Size(320, 110)
        '
        'Option9
        '
        Me.Option9.Location = New System.Drawing.Point(8, 18)
        Me.Option9.Name = "Option9"
        Me.Option9.Size = New System.Drawing.Size(156, 20)
        '
        'Option10
        '
        Me.Option10.Location = New System.Drawing.Point(8, 40)
        Me.Option10.Name = "Option10"
        Me.Option10.Size = New System.Drawing.Size(156, 20)
        '
        'Option11
        '
        Me.Option11.Location = New System.Drawing.Point(8, 62)
        Me.Option11.Name = "Option11"
        Me.Option11.Size = New System.Drawing.Size(156, 20)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(170, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(142, 16)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(170, 42)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(142, 16)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(170, 64)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(142, 16)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(170, 86)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(142, 16)
        '
        'Group5
        '
        Me.Group5.Controls.Add(Me.Option12)
        Me.Group5.Controls.Add(Me.Option13)
        Me.Group5.Controls.Add(Me.SubstituteTextBox)
        Me.Group5.Controls.Add(Me.Label31)
        Me.Group5.Controls.Add(Me.Label27)
        Me.Group5.Controls.Add(Me.Label28)
        Me.Group5.Controls.Add(Me.Label29)
        Me.Group5.Controls.Add(Me.Label30)
        Me.Group5.Location = New System.Drawing.Point(336, 376)
        Me.Group5.Name = "Group5"
        Me.Group5.Size = New System.Drawing.Size(316, 110)
        '
        'Option12
        '
        Me.Option12.Location = New System.Drawing.Point(8, 18)
        Me.Option12.Name = "Option12"
        Me.Option12.Size = New System.Drawing.Size(156, 20)
        '
        'Option13
        '
        Me.Option13.Location = New System.Drawing.Point(8, 40)
        Me.Option13.Name = "Option13"
        Me.Option13.Size = New System.Drawing.Size(156, 20)
        '
        'SubstituteTextBox
        '
        Me.SubstituteTextBox.Location = New System.Drawing.Point(8, 64)
        Me.SubstituteTextBox.Name = "SubstituteTextBox"
        Me.SubstituteTextBox.Size = New System.Drawing.Size(156, 20)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(8, 88)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(156, 16)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(170, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(138, 16)
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(170, 42)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(138, 16)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(170, 64)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(138, 16)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(170, 86)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(138, 16)
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.TwitterGroupBox)
        Me.OptionsGroupBox.Controls.Add(Me.AutomaticGroupBox)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(8, 492)
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(644, 156)
        '
        'TwitterGroupBox
        '
        Me.TwitterGroupBox.Controls.Add(Me.TwitterOptionOneRadio)
        Me.TwitterGroupBox.Controls.Add(Me.TwitterOptionTwoRadio)
        Me.TwitterGroupBox.Controls.Add(Me.TwitterLabelOne)
        Me.TwitterGroupBox.Controls.Add(Me.TwitterLabelTwo)
        Me.TwitterGroupBox.Location = New System.Drawing.Point(8, 16)
        Me.TwitterGroupBox.Name = "TwitterGroupBox"
        Me.TwitterGroupBox.Size = New System.Drawing.Size(300, 132)
        '
        'TwitterOptionOneRadio
        '
        Me.TwitterOptionOneRadio.Location = New System.Drawing.Point(10, 20)
        Me.TwitterOptionOneRadio.Name = "TwitterOptionOneRadio"
        Me.TwitterOptionOneRadio.Size = New System.Drawing.Size(280, 20)
        '
        'TwitterOptionTwoRadio
        '
        Me.TwitterOptionTwoRadio.Location = New System.Drawing.Point(10, 44)
        Me.TwitterOptionTwoRadio.Name = "TwitterOptionTwoRadio"
        Me.TwitterOptionTwoRadio.Size = New System.Drawing.Size(280, 20)
        '
        'TwitterLabelOne
        '
        Me.TwitterLabelOne.Location = New System.Drawing.Point(10, 72)
        Me.TwitterLabelOne.Name = "TwitterLabelOne"
        Me.TwitterLabelOne.Size = New System.Drawing.Size(280, 16)
        '
        'TwitterLabelTwo
        '
        Me.TwitterLabelTwo.Location = New System.Drawing.Point(10, 92)
        Me.TwitterLabelTwo.Name = "TwitterLabelTwo"
        Me.TwitterLabelTwo.Size = New System.Drawing.Size(280, 16)
        '
        'AutomaticGroupBox
        '
        Me.AutomaticGroupBox.Controls.Add(Me.CriterionLabel)
        Me.AutomaticGroupBox.Controls.Add(Me.OptionKeyZeroRadio)
        Me.AutomaticGroupBox.Controls.Add(Me.OptionKeyOneRadio)
        Me.AutomaticGroupBox.Controls.Add(Me.OptionKeyTwoRadio)
        Me.AutomaticGroupBox.Controls.Add(Me.TfLabel)
        Me.AutomaticGroupBox.Controls.Add(Me.ChiLabel)
        Me.AutomaticGroupBox.Controls.Add(Me.OccurrenceLabel)
        Me.AutomaticGroupBox.Controls.Add(Me.FactorUpDown)
        Me.AutomaticGroupBox.Controls.Add(Me.Limit500Label)
        Me.AutomaticGroupBox.Controls.Add(Me.LowerThresholdLabel)
        Me.AutomaticGroupBox.Location = New System.Drawing.Point(316, 16)
        Me.AutomaticGroupBox.Name = "AutomaticGroupBox"
        Me.AutomaticGroupBox.Size = New System.Drawing.Size(320, 132)
        '
        'CriterionLabel
        '
        Me.CriterionLabel.Location = New System.Drawing.Point(8, 18)
        Me.CriterionLabel.Name = "CriterionLabel"
        Me.CriterionLabel.Size = New System.Drawing.Size(304, 16)
        '
        'OptionKeyZeroRadio
        '
        Me.OptionKeyZeroRadio.Location = New System.Drawing.Point(8, 38)
        Me.OptionKeyZeroRadio.Name = "OptionKeyZeroRadio"
        Me.OptionKeyZeroRadio.Size = New System.Drawing.Size(96, 20)
        '
        'OptionKeyOneRadio
        '
        Me.OptionKeyOneRadio.Location = New System.Drawing.Point(108, 38)
        Me.OptionKeyOneRadio.Name = "OptionKeyOneRadio"
        Me.OptionKeyOneRadio.Size = New System.Drawing.Size(96, 20)
        '
        'OptionKeyTwoRadio
        '
        Me.OptionKeyTwoRadio.Location = New System.Drawing.Point(208, 38)
        Me.OptionKeyTwoRadio.Name = "OptionKeyTwoRadio"
        Me.OptionKeyTwoRadio.Size = New System.Drawing.Size(96, 20)
        '
        'TfLabel
        '
        Me.TfLabel.Location = New System.Drawing.Point(8, 64)
        Me.TfLabel.Name = "TfLabel"
        Me.TfLabel.Size = New System.Drawing.Size(96, 16)
        '
        'ChiLabel
        '
        Me.ChiLabel.Location = New System.Drawing.Point(108, 64)
        Me.ChiLabel.Name = "ChiLabel"
        Me.ChiLabel.Size = New System.Drawing.Size(196, 16)
        '
        'OccurrenceLabel
        '
        Me.OccurrenceLabel.Location = New System.Drawing.Point(8, 86)
        Me.OccurrenceLabel.Name = "OccurrenceLabel"
        Me.OccurrenceLabel.Size = New System.Drawing.Size(150, 16)
        '
        'FactorUpDown
        '
        Me.FactorUpDown.Location = New System.Drawing.Point(164, 84)
        Me.FactorUpDown.Name = "FactorUpDown"
        Me.FactorUpDown.Size = New System.Drawing.Size(80, 20)
        Me.FactorUpDown.Minimum = New Decimal(500)
        Me.FactorUpDown.Maximum = New Decimal(5000)
        Me.FactorUpDown.Increment = New Decimal(500)
        Me.FactorUpDown.Value = New Decimal(3000)
        '
        'Limit500Label
        '
        Me.Limit500Label.Location = New System.Drawing.Point(8, 108)
        Me.Limit500Label.Name = "Limit500Label"
        Me.Limit500Label.Size = New System.Drawing.Size(200, 16)
        '
        'LowerThresholdLabel
        '
        Me.LowerThresholdLabel.Location = New System.Drawing.Point(212, 108)
        Me.LowerThresholdLabel.Name = "LowerThresholdLabel"
        Me.LowerThresholdLabel.Size = New System.Drawing.Size(100, 16)
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(8, 656)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(644, 20)
        Me.Text2.ReadOnly = True
        Me.Text2.Visible = False
        '
        'MainForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Group1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ShowMoreButton)
        Me.Controls.Add(Me.Group2)
        Me.Controls.Add(Me.Group3)
        Me.Controls.Add(Me.Group4)
        Me.Controls.Add(Me.Group5)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.Text2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ClientSize = New System.Drawing.Size(660, 684)
        CType(Me.FactorUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Group1.ResumeLayout(False)
        Me.Group2.ResumeLayout(False)
        Me.Group3.ResumeLayout(False)
        Me.Group4.ResumeLayout(False)
        Me.Group5.ResumeLayout(False)
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.TwitterGroupBox.ResumeLayout(False)
        Me.AutomaticGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
