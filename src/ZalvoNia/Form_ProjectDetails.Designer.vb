<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ProjectDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_ProjectDetails))
    Me.TextBoxCompany = New System.Windows.Forms.TextBox()
    Me.TextBoxClient = New System.Windows.Forms.TextBox()
    Me.TextBoxProject = New System.Windows.Forms.TextBox()
    Me.TextBoxFloorRef = New System.Windows.Forms.TextBox()
    Me.TextBoxJobNumber = New System.Windows.Forms.TextBox()
    Me.TextBoxEngineer = New System.Windows.Forms.TextBox()
    Me.TextBoxRevision = New System.Windows.Forms.TextBox()
    Me.cmdOK = New ZalvoNia.RalderixButton()
    Me.cmdCancel = New ZalvoNia.RalderixButton()
    Me.RalderixLabel7 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel6 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel5 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel4 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel3 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel2 = New ZalvoNia.RalderixLabel()
    Me.RalderixLabel1 = New ZalvoNia.RalderixLabel()
    Me.SuspendLayout()
    '
    'TextBoxCompany
    '
    Me.TextBoxCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxCompany.Location = New System.Drawing.Point(86, 12)
    Me.TextBoxCompany.Name = "TextBoxCompany"
    Me.TextBoxCompany.Size = New System.Drawing.Size(430, 21)
    Me.TextBoxCompany.TabIndex = 0
    '
    'TextBoxClient
    '
    Me.TextBoxClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxClient.Location = New System.Drawing.Point(86, 37)
    Me.TextBoxClient.Name = "TextBoxClient"
    Me.TextBoxClient.Size = New System.Drawing.Size(430, 21)
    Me.TextBoxClient.TabIndex = 1
    '
    'TextBoxProject
    '
    Me.TextBoxProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxProject.Location = New System.Drawing.Point(86, 62)
    Me.TextBoxProject.Name = "TextBoxProject"
    Me.TextBoxProject.Size = New System.Drawing.Size(430, 21)
    Me.TextBoxProject.TabIndex = 2
    '
    'TextBoxFloorRef
    '
    Me.TextBoxFloorRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxFloorRef.Location = New System.Drawing.Point(86, 87)
    Me.TextBoxFloorRef.Name = "TextBoxFloorRef"
    Me.TextBoxFloorRef.Size = New System.Drawing.Size(430, 21)
    Me.TextBoxFloorRef.TabIndex = 3
    '
    'TextBoxJobNumber
    '
    Me.TextBoxJobNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxJobNumber.Location = New System.Drawing.Point(86, 120)
    Me.TextBoxJobNumber.Name = "TextBoxJobNumber"
    Me.TextBoxJobNumber.Size = New System.Drawing.Size(170, 21)
    Me.TextBoxJobNumber.TabIndex = 4
    '
    'TextBoxEngineer
    '
    Me.TextBoxEngineer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxEngineer.Location = New System.Drawing.Point(86, 145)
    Me.TextBoxEngineer.Name = "TextBoxEngineer"
    Me.TextBoxEngineer.Size = New System.Drawing.Size(170, 21)
    Me.TextBoxEngineer.TabIndex = 5
    '
    'TextBoxRevision
    '
    Me.TextBoxRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxRevision.Location = New System.Drawing.Point(346, 145)
    Me.TextBoxRevision.Name = "TextBoxRevision"
    Me.TextBoxRevision.Size = New System.Drawing.Size(170, 21)
    Me.TextBoxRevision.TabIndex = 6
    '
    'cmdOK
    '
    Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdOK.Description = Nothing
    Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdOK.Location = New System.Drawing.Point(343, 173)
    Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(84, 26)
    Me.cmdOK.TabIndex = 7
    Me.cmdOK.Text = "OK"
    Me.cmdOK.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdCancel.Description = Nothing
    Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCancel.Location = New System.Drawing.Point(432, 173)
    Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(84, 26)
    Me.cmdCancel.TabIndex = 8
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'RalderixLabel7
    '
    Me.RalderixLabel7.AutoSize = True
    Me.RalderixLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel7.Location = New System.Drawing.Point(267, 146)
    Me.RalderixLabel7.Name = "RalderixLabel7"
    Me.RalderixLabel7.Size = New System.Drawing.Size(57, 15)
    Me.RalderixLabel7.TabIndex = 18
    Me.RalderixLabel7.Text = "Revision:"
    '
    'RalderixLabel6
    '
    Me.RalderixLabel6.AutoSize = True
    Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel6.Location = New System.Drawing.Point(5, 146)
    Me.RalderixLabel6.Name = "RalderixLabel6"
    Me.RalderixLabel6.Size = New System.Drawing.Size(60, 15)
    Me.RalderixLabel6.TabIndex = 16
    Me.RalderixLabel6.Text = "Engineer:"
    '
    'RalderixLabel5
    '
    Me.RalderixLabel5.AutoSize = True
    Me.RalderixLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel5.Location = New System.Drawing.Point(5, 120)
    Me.RalderixLabel5.Name = "RalderixLabel5"
    Me.RalderixLabel5.Size = New System.Drawing.Size(78, 15)
    Me.RalderixLabel5.TabIndex = 14
    Me.RalderixLabel5.Text = "Job Number:"
    '
    'RalderixLabel4
    '
    Me.RalderixLabel4.AutoSize = True
    Me.RalderixLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel4.Location = New System.Drawing.Point(5, 87)
    Me.RalderixLabel4.Name = "RalderixLabel4"
    Me.RalderixLabel4.Size = New System.Drawing.Size(60, 15)
    Me.RalderixLabel4.TabIndex = 12
    Me.RalderixLabel4.Text = "Floor Ref:"
    '
    'RalderixLabel3
    '
    Me.RalderixLabel3.AutoSize = True
    Me.RalderixLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel3.Location = New System.Drawing.Point(5, 62)
    Me.RalderixLabel3.Name = "RalderixLabel3"
    Me.RalderixLabel3.Size = New System.Drawing.Size(48, 15)
    Me.RalderixLabel3.TabIndex = 10
    Me.RalderixLabel3.Text = "Project:"
    '
    'RalderixLabel2
    '
    Me.RalderixLabel2.AutoSize = True
    Me.RalderixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel2.Location = New System.Drawing.Point(4, 37)
    Me.RalderixLabel2.Name = "RalderixLabel2"
    Me.RalderixLabel2.Size = New System.Drawing.Size(41, 15)
    Me.RalderixLabel2.TabIndex = 8
    Me.RalderixLabel2.Text = "Client:"
    '
    'RalderixLabel1
    '
    Me.RalderixLabel1.AutoSize = True
    Me.RalderixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RalderixLabel1.Location = New System.Drawing.Point(3, 12)
    Me.RalderixLabel1.Name = "RalderixLabel1"
    Me.RalderixLabel1.Size = New System.Drawing.Size(62, 15)
    Me.RalderixLabel1.TabIndex = 6
    Me.RalderixLabel1.Text = "Company:"
    '
    'Form_ProjectDetails
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(524, 201)
    Me.Controls.Add(Me.TextBoxRevision)
    Me.Controls.Add(Me.TextBoxEngineer)
    Me.Controls.Add(Me.TextBoxJobNumber)
    Me.Controls.Add(Me.TextBoxFloorRef)
    Me.Controls.Add(Me.TextBoxProject)
    Me.Controls.Add(Me.TextBoxClient)
    Me.Controls.Add(Me.TextBoxCompany)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.RalderixLabel7)
    Me.Controls.Add(Me.RalderixLabel6)
    Me.Controls.Add(Me.RalderixLabel5)
    Me.Controls.Add(Me.RalderixLabel4)
    Me.Controls.Add(Me.RalderixLabel3)
    Me.Controls.Add(Me.RalderixLabel2)
    Me.Controls.Add(Me.RalderixLabel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Form_ProjectDetails"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Dalrezo Cell-Vibe - Project Details"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents RalderixLabel1 As RalderixLabel
  Friend WithEvents RalderixLabel2 As RalderixLabel
  Friend WithEvents RalderixLabel3 As RalderixLabel
  Friend WithEvents RalderixLabel4 As RalderixLabel
  Friend WithEvents RalderixLabel5 As RalderixLabel
  Friend WithEvents RalderixLabel6 As RalderixLabel
  Friend WithEvents RalderixLabel7 As RalderixLabel
  Friend WithEvents cmdOK As RalderixButton
  Friend WithEvents cmdCancel As RalderixButton
  Friend WithEvents TextBoxCompany As TextBox
  Friend WithEvents TextBoxClient As TextBox
  Friend WithEvents TextBoxProject As TextBox
  Friend WithEvents TextBoxFloorRef As TextBox
  Friend WithEvents TextBoxJobNumber As TextBox
  Friend WithEvents TextBoxEngineer As TextBox
  Friend WithEvents TextBoxRevision As TextBox
End Class
