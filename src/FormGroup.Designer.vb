Partial Class FormGroup
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButOk As System.Windows.Forms.Button
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents TabGroup As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelInitialState As System.Windows.Forms.Label
    Friend WithEvents chkDisplayAppear As System.Windows.Forms.CheckBox
    Friend WithEvents LmShadowLine4 As LMUtilRes11.LMShadowLine
    Friend WithEvents LmShadowLine1 As LMUtilRes11.LMShadowLine
    Friend WithEvents RadioShowNotUse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioShowAll As System.Windows.Forms.RadioButton
    Friend WithEvents lbElements As LMWebCreatorKernelRes11.LMCheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGroup))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButOk = New System.Windows.Forms.Button()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabGroup = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioShowNotUse = New System.Windows.Forms.RadioButton()
        Me.RadioShowAll = New System.Windows.Forms.RadioButton()
        Me.LabelInitialState = New System.Windows.Forms.Label()
        Me.chkDisplayAppear = New System.Windows.Forms.CheckBox()
        Me.LmShadowLine4 = New LMUtilRes11.LMShadowLine()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbElements = New LMWebCreatorKernelRes11.LMCheckedListBox()
        Me.LmShadowLine1 = New LMUtilRes11.LMShadowLine()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.ButOk)
        Me.Panel1.Controls.Add(Me.ButCancel)
        Me.Panel1.Font = Nothing
        Me.Panel1.Name = "Panel1"
        '
        'ButOk
        '
        Me.ButOk.AccessibleDescription = Nothing
        Me.ButOk.AccessibleName = Nothing
        resources.ApplyResources(Me.ButOk, "ButOk")
        Me.ButOk.BackgroundImage = Nothing
        Me.ButOk.Font = Nothing
        Me.ButOk.Name = "ButOk"
        '
        'ButCancel
        '
        Me.ButCancel.AccessibleDescription = Nothing
        Me.ButCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.ButCancel, "ButCancel")
        Me.ButCancel.BackgroundImage = Nothing
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButCancel.Font = Nothing
        Me.ButCancel.Name = "ButCancel"
        '
        'TabControl1
        '
        Me.TabControl1.AccessibleDescription = Nothing
        Me.TabControl1.AccessibleName = Nothing
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.BackgroundImage = Nothing
        Me.TabControl1.Controls.Add(Me.TabGroup)
        Me.TabControl1.Font = Nothing
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabGroup
        '
        Me.TabGroup.AccessibleDescription = Nothing
        Me.TabGroup.AccessibleName = Nothing
        resources.ApplyResources(Me.TabGroup, "TabGroup")
        Me.TabGroup.BackgroundImage = Nothing
        Me.TabGroup.Controls.Add(Me.Label4)
        Me.TabGroup.Controls.Add(Me.RadioShowNotUse)
        Me.TabGroup.Controls.Add(Me.RadioShowAll)
        Me.TabGroup.Controls.Add(Me.LabelInitialState)
        Me.TabGroup.Controls.Add(Me.chkDisplayAppear)
        Me.TabGroup.Controls.Add(Me.LmShadowLine4)
        Me.TabGroup.Controls.Add(Me.txtName)
        Me.TabGroup.Controls.Add(Me.Label2)
        Me.TabGroup.Controls.Add(Me.Label1)
        Me.TabGroup.Controls.Add(Me.lbElements)
        Me.TabGroup.Controls.Add(Me.LmShadowLine1)
        Me.TabGroup.Controls.Add(Me.Label3)
        Me.TabGroup.Font = Nothing
        Me.TabGroup.Name = "TabGroup"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.Name = "Label4"
        '
        'RadioShowNotUse
        '
        Me.RadioShowNotUse.AccessibleDescription = Nothing
        Me.RadioShowNotUse.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioShowNotUse, "RadioShowNotUse")
        Me.RadioShowNotUse.BackgroundImage = Nothing
        Me.RadioShowNotUse.Font = Nothing
        Me.RadioShowNotUse.Name = "RadioShowNotUse"
        '
        'RadioShowAll
        '
        Me.RadioShowAll.AccessibleDescription = Nothing
        Me.RadioShowAll.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioShowAll, "RadioShowAll")
        Me.RadioShowAll.BackgroundImage = Nothing
        Me.RadioShowAll.Font = Nothing
        Me.RadioShowAll.Name = "RadioShowAll"
        '
        'LabelInitialState
        '
        Me.LabelInitialState.AccessibleDescription = Nothing
        Me.LabelInitialState.AccessibleName = Nothing
        resources.ApplyResources(Me.LabelInitialState, "LabelInitialState")
        Me.LabelInitialState.Font = Nothing
        Me.LabelInitialState.Name = "LabelInitialState"
        '
        'chkDisplayAppear
        '
        Me.chkDisplayAppear.AccessibleDescription = Nothing
        Me.chkDisplayAppear.AccessibleName = Nothing
        resources.ApplyResources(Me.chkDisplayAppear, "chkDisplayAppear")
        Me.chkDisplayAppear.BackgroundImage = Nothing
        Me.chkDisplayAppear.Font = Nothing
        Me.chkDisplayAppear.Name = "chkDisplayAppear"
        '
        'LmShadowLine4
        '
        Me.LmShadowLine4.AccessibleDescription = Nothing
        Me.LmShadowLine4.AccessibleName = Nothing
        resources.ApplyResources(Me.LmShadowLine4, "LmShadowLine4")
        Me.LmShadowLine4.BackgroundImage = Nothing
        Me.LmShadowLine4.Font = Nothing
        Me.LmShadowLine4.Name = "LmShadowLine4"
        '
        'txtName
        '
        Me.txtName.AccessibleDescription = Nothing
        Me.txtName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackgroundImage = Nothing
        Me.txtName.Font = Nothing
        Me.txtName.Name = "txtName"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'lbElements
        '
        Me.lbElements.AccessibleDescription = Nothing
        Me.lbElements.AccessibleName = Nothing
        resources.ApplyResources(Me.lbElements, "lbElements")
        Me.lbElements.BackgroundImage = Nothing
        Me.lbElements.CheckOnClick = True
        Me.lbElements.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbElements.Font = Nothing
        Me.lbElements.Name = "lbElements"
        '
        'LmShadowLine1
        '
        Me.LmShadowLine1.AccessibleDescription = Nothing
        Me.LmShadowLine1.AccessibleName = Nothing
        resources.ApplyResources(Me.LmShadowLine1, "LmShadowLine1")
        Me.LmShadowLine1.BackgroundImage = Nothing
        Me.LmShadowLine1.Font = Nothing
        Me.LmShadowLine1.Name = "LmShadowLine1"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        Me.ImageUtilList.Images.SetKeyName(2, "")
        Me.ImageUtilList.Images.SetKeyName(3, "")
        Me.ImageUtilList.Images.SetKeyName(4, "")
        '
        'FormGroup
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGroup"
        Me.ShowInTaskbar = False
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabGroup.ResumeLayout(False)
        Me.TabGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
