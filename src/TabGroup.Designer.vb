Partial Class TabGroup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        RemoveHandler Me.lbElements.CheckedItemsChanged, _
     New LMWebCreatorKernelRes11.LMCheckedListBox.CheckedItemsChangedEventHandler _
     (AddressOf Me.ElementsCheckChanged)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LabelInitialState As System.Windows.Forms.Label
    Friend WithEvents chkDisplayAppear As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents RadioShowNotUse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioShowAll As System.Windows.Forms.RadioButton
    Friend WithEvents lbElements As LMWebCreatorKernelRes11.LMCheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabGroup))
        Me.Label4 = New System.Windows.Forms.Label
        Me.RadioShowNotUse = New System.Windows.Forms.RadioButton
        Me.RadioShowAll = New System.Windows.Forms.RadioButton
        Me.lbElements = New LMWebCreatorKernelRes11.LMCheckedListBox
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelInitialState = New System.Windows.Forms.Label
        Me.chkDisplayAppear = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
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
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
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
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkDisplayAppear)
        Me.Panel1.Controls.Add(Me.LabelInitialState)
        Me.Panel1.Font = Nothing
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.AccessibleDescription = Nothing
        Me.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackgroundImage = Nothing
        Me.Panel2.Controls.Add(Me.RadioShowAll)
        Me.Panel2.Controls.Add(Me.RadioShowNotUse)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Font = Nothing
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        Me.Panel3.AccessibleDescription = Nothing
        Me.Panel3.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BackgroundImage = Nothing
        Me.Panel3.Font = Nothing
        Me.Panel3.Name = "Panel3"
        '
        'TabGroup
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.lbElements)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TabGroup"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
