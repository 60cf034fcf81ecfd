<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWithoutValidation = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AdvancedTexbox5 = New IxlaTro.advancedTexbox()
        Me.AdvancedTexbox4 = New IxlaTro.advancedTexbox()
        Me.AdvancedTexbox3 = New IxlaTro.advancedTexbox()
        Me.AdvancedTexbox2 = New IxlaTro.advancedTexbox()
        Me.advancedTexbox1 = New IxlaTro.advancedTexbox()
        Me.SuspendLayout()
        '
        'lblWithoutValidation
        '
        Me.lblWithoutValidation.Location = New System.Drawing.Point(60, 47)
        Me.lblWithoutValidation.Name = "lblWithoutValidation"
        Me.lblWithoutValidation.Size = New System.Drawing.Size(140, 23)
        Me.lblWithoutValidation.TabIndex = 0
        Me.lblWithoutValidation.Text = "Without Validation:"
        Me.lblWithoutValidation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(410, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "normal Textbox"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(410, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "normal marked Textbox"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(60, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 23)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "With Validation:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(410, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 23)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "only integer value allowed"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(410, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 23)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "only decimal value allowed"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(410, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(202, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "validated marked Textbox"
        '
        'AdvancedTexbox5
        '
        Me.AdvancedTexbox5.BP = False
        Me.AdvancedTexbox5.Localize = New String() {"Cut", "Copy", "Paste", "Del"}
        Me.AdvancedTexbox5.DecimalPlaces = 0
        Me.AdvancedTexbox5.Flash = False
        Me.AdvancedTexbox5.InputType = IxlaTro.advancedTexbox._IType.[Integer]
        Me.AdvancedTexbox5.Location = New System.Drawing.Point(206, 163)
        Me.AdvancedTexbox5.Name = "AdvancedTexbox5"
        Me.AdvancedTexbox5.NegativeAllowed = False
        Me.AdvancedTexbox5.Range = False
        Me.AdvancedTexbox5.RangeMax = 0.0R
        Me.AdvancedTexbox5.RangeMin = 0.0R
        Me.AdvancedTexbox5.ShortcutsEnabled = False
        Me.AdvancedTexbox5.Size = New System.Drawing.Size(198, 22)
        Me.AdvancedTexbox5.TabIndex = 10
        Me.AdvancedTexbox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AdvancedTexbox5.TriangleColor = IxlaTro.advancedTexbox._TriColor.Red
        Me.AdvancedTexbox5.TriPosition = IxlaTro.advancedTexbox._TriPos.Top_Left
        '
        'AdvancedTexbox4
        '
        Me.AdvancedTexbox4.BP = False
        Me.AdvancedTexbox4.Localize = New String() {"Cut", "Copy", "Paste", "Del"}
        Me.AdvancedTexbox4.DecimalPlaces = 2
        Me.AdvancedTexbox4.Flash = False
        Me.AdvancedTexbox4.InputType = IxlaTro.advancedTexbox._IType.[Decimal]
        Me.AdvancedTexbox4.Location = New System.Drawing.Point(206, 134)
        Me.AdvancedTexbox4.Name = "AdvancedTexbox4"
        Me.AdvancedTexbox4.NegativeAllowed = False
        Me.AdvancedTexbox4.Range = False
        Me.AdvancedTexbox4.RangeMax = 0.0R
        Me.AdvancedTexbox4.RangeMin = 0.0R
        Me.AdvancedTexbox4.ShortcutsEnabled = False
        Me.AdvancedTexbox4.Size = New System.Drawing.Size(198, 22)
        Me.AdvancedTexbox4.TabIndex = 6
        Me.AdvancedTexbox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AdvancedTexbox4.TriangleColor = IxlaTro.advancedTexbox._TriColor.Transparent
        Me.AdvancedTexbox4.TriPosition = IxlaTro.advancedTexbox._TriPos.Top_Left
        '
        'AdvancedTexbox3
        '
        Me.AdvancedTexbox3.BP = False
        Me.AdvancedTexbox3.Localize = New String() {"Cut", "Copy", "Paste", "Del"}
        Me.AdvancedTexbox3.DecimalPlaces = 0
        Me.AdvancedTexbox3.Flash = False
        Me.AdvancedTexbox3.InputType = IxlaTro.advancedTexbox._IType.[Integer]
        Me.AdvancedTexbox3.Location = New System.Drawing.Point(206, 106)
        Me.AdvancedTexbox3.Name = "AdvancedTexbox3"
        Me.AdvancedTexbox3.NegativeAllowed = False
        Me.AdvancedTexbox3.Range = False
        Me.AdvancedTexbox3.RangeMax = 0.0R
        Me.AdvancedTexbox3.RangeMin = 0.0R
        Me.AdvancedTexbox3.ShortcutsEnabled = False
        Me.AdvancedTexbox3.Size = New System.Drawing.Size(198, 22)
        Me.AdvancedTexbox3.TabIndex = 5
        Me.AdvancedTexbox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AdvancedTexbox3.TriangleColor = IxlaTro.advancedTexbox._TriColor.Transparent
        Me.AdvancedTexbox3.TriPosition = IxlaTro.advancedTexbox._TriPos.Top_Left
        '
        'AdvancedTexbox2
        '
        Me.AdvancedTexbox2.BP = False
        Me.AdvancedTexbox2.Localize = New String() {"Cut", "Copy", "Paste", "Del"}
        Me.AdvancedTexbox2.DecimalPlaces = 0
        Me.AdvancedTexbox2.Flash = False
        Me.AdvancedTexbox2.InputType = IxlaTro.advancedTexbox._IType.NoValidation
        Me.AdvancedTexbox2.Location = New System.Drawing.Point(206, 56)
        Me.AdvancedTexbox2.Name = "AdvancedTexbox2"
        Me.AdvancedTexbox2.NegativeAllowed = False
        Me.AdvancedTexbox2.Range = False
        Me.AdvancedTexbox2.RangeMax = 0.0R
        Me.AdvancedTexbox2.RangeMin = 0.0R
        Me.AdvancedTexbox2.ShortcutsEnabled = False
        Me.AdvancedTexbox2.Size = New System.Drawing.Size(198, 22)
        Me.AdvancedTexbox2.TabIndex = 2
        Me.AdvancedTexbox2.TriangleColor = IxlaTro.advancedTexbox._TriColor.Red
        Me.AdvancedTexbox2.TriPosition = IxlaTro.advancedTexbox._TriPos.Top_Right
        '
        'advancedTexbox1
        '
        Me.advancedTexbox1.BP = False
        Me.advancedTexbox1.Localize = New String() {"ausschneiden", "kopieren", "einfügen", "löschen"}
        Me.advancedTexbox1.DecimalPlaces = 0
        Me.advancedTexbox1.Flash = False
        Me.advancedTexbox1.InputType = IxlaTro.advancedTexbox._IType.NoValidation
        Me.advancedTexbox1.Location = New System.Drawing.Point(206, 28)
        Me.advancedTexbox1.Name = "advancedTexbox1"
        Me.advancedTexbox1.NegativeAllowed = False
        Me.advancedTexbox1.Range = False
        Me.advancedTexbox1.RangeMax = 0.0R
        Me.advancedTexbox1.RangeMin = 0.0R
        Me.advancedTexbox1.ShortcutsEnabled = False
        Me.advancedTexbox1.Size = New System.Drawing.Size(198, 22)
        Me.advancedTexbox1.TabIndex = 1
        Me.advancedTexbox1.TriangleColor = IxlaTro.advancedTexbox._TriColor.Transparent
        Me.advancedTexbox1.TriPosition = IxlaTro.advancedTexbox._TriPos.Top_Left
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 337)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.AdvancedTexbox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.AdvancedTexbox4)
        Me.Controls.Add(Me.AdvancedTexbox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AdvancedTexbox2)
        Me.Controls.Add(Me.advancedTexbox1)
        Me.Controls.Add(Me.lblWithoutValidation)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblWithoutValidation As System.Windows.Forms.Label
    Private WithEvents advancedTexbox1 As IxlaTro.advancedTexbox
    Private WithEvents AdvancedTexbox2 As IxlaTro.advancedTexbox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents AdvancedTexbox3 As IxlaTro.advancedTexbox
    Private WithEvents AdvancedTexbox4 As IxlaTro.advancedTexbox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents AdvancedTexbox5 As IxlaTro.advancedTexbox
    Private WithEvents Label6 As System.Windows.Forms.Label
End Class
