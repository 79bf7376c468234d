<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenGCFact
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGenGCFact))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlGenActive = New System.Windows.Forms.Panel()
        Me.txtHeureGen = New C1.Win.C1Input.C1DateEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAutoGen = New System.Windows.Forms.CheckBox()
        Me.tbMailTitle = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btGenerateNow = New System.Windows.Forms.Button()
        Me.btViewLog = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btMailOpt = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbMailMessage = New C1.Win.C1Input.C1TextBox()
        Me.pnlGenActive.SuspendLayout()
        CType(Me.txtHeureGen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbMailMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(532, 57)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'pnlGenActive
        '
        Me.pnlGenActive.Controls.Add(Me.txtHeureGen)
        Me.pnlGenActive.Controls.Add(Me.Label2)
        Me.pnlGenActive.Enabled = False
        Me.pnlGenActive.Location = New System.Drawing.Point(33, 30)
        Me.pnlGenActive.Name = "pnlGenActive"
        Me.pnlGenActive.Size = New System.Drawing.Size(222, 26)
        Me.pnlGenActive.TabIndex = 3
        '
        'txtHeureGen
        '
        Me.txtHeureGen.AutoOpen = False
        Me.txtHeureGen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHeureGen.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtHeureGen.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.txtHeureGen.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.txtHeureGen.FormatType = CType(21, C1.Win.C1Input.FormatTypeEnum)
        Me.txtHeureGen.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtHeureGen.Location = New System.Drawing.Point(129, 4)
        Me.txtHeureGen.Name = "txtHeureGen"
        Me.txtHeureGen.Size = New System.Drawing.Size(79, 18)
        Me.txtHeureGen.TabIndex = 0
        Me.txtHeureGen.Tag = Nothing
        Me.txtHeureGen.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Heure de génération"
        '
        'chkAutoGen
        '
        Me.chkAutoGen.AutoSize = True
        Me.chkAutoGen.Location = New System.Drawing.Point(5, 12)
        Me.chkAutoGen.Name = "chkAutoGen"
        Me.chkAutoGen.Size = New System.Drawing.Size(290, 17)
        Me.chkAutoGen.TabIndex = 2
        Me.chkAutoGen.Text = "Activer la génération et l'envoi automatique des factures"
        Me.chkAutoGen.UseVisualStyleBackColor = True
        '
        'tbMailTitle
        '
        Me.tbMailTitle.Location = New System.Drawing.Point(110, 65)
        Me.tbMailTitle.Name = "tbMailTitle"
        Me.tbMailTitle.Size = New System.Drawing.Size(421, 20)
        Me.tbMailTitle.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Message de l'email"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Titre de l'email"
        '
        'btGenerateNow
        '
        Me.btGenerateNow.Location = New System.Drawing.Point(15, 276)
        Me.btGenerateNow.Name = "btGenerateNow"
        Me.btGenerateNow.Size = New System.Drawing.Size(127, 23)
        Me.btGenerateNow.TabIndex = 9
        Me.btGenerateNow.Text = "Générer maintenant ..."
        Me.btGenerateNow.UseVisualStyleBackColor = True
        '
        'btViewLog
        '
        Me.btViewLog.Location = New System.Drawing.Point(149, 276)
        Me.btViewLog.Name = "btViewLog"
        Me.btViewLog.Size = New System.Drawing.Size(106, 23)
        Me.btViewLog.TabIndex = 10
        Me.btViewLog.Text = "Afficher le log ..."
        Me.btViewLog.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(389, 276)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 11
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(476, 276)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btMailOpt
        '
        Me.btMailOpt.Location = New System.Drawing.Point(427, 170)
        Me.btMailOpt.Name = "btMailOpt"
        Me.btMailOpt.Size = New System.Drawing.Size(106, 23)
        Me.btMailOpt.TabIndex = 13
        Me.btMailOpt.Text = "Options de mail ..."
        Me.btMailOpt.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbMailMessage)
        Me.GroupBox1.Controls.Add(Me.chkAutoGen)
        Me.GroupBox1.Controls.Add(Me.btMailOpt)
        Me.GroupBox1.Controls.Add(Me.pnlGenActive)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbMailTitle)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 68)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(536, 196)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'tbMailMessage
        '
        Me.tbMailMessage.AcceptsReturn = True
        Me.tbMailMessage.AcceptsTab = True
        Me.tbMailMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbMailMessage.Location = New System.Drawing.Point(110, 94)
        Me.tbMailMessage.Multiline = True
        Me.tbMailMessage.Name = "tbMailMessage"
        Me.tbMailMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbMailMessage.Size = New System.Drawing.Size(421, 70)
        Me.tbMailMessage.TabIndex = 14
        Me.tbMailMessage.Tag = Nothing
        '
        'frmGenGCFact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(558, 306)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btGenerateNow)
        Me.Controls.Add(Me.btViewLog)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmGenGCFact"
        Me.Text = "Génération et envoi des factures client"
        Me.pnlGenActive.ResumeLayout(False)
        Me.pnlGenActive.PerformLayout()
        CType(Me.txtHeureGen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbMailMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlGenActive As System.Windows.Forms.Panel
    Friend WithEvents txtHeureGen As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAutoGen As System.Windows.Forms.CheckBox
    Friend WithEvents tbMailTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btGenerateNow As System.Windows.Forms.Button
    Friend WithEvents btViewLog As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btMailOpt As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbMailMessage As C1.Win.C1Input.C1TextBox
End Class
