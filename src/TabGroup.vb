''' <summary>
''' Lets the user edit a group object: its name, whether it starts visible, and which page objects
''' belong to it. The constructor and Reset bind a kernel object and its OBJGrp, and Init fills the
''' controls once per binding. Ticked members pass through m_ListSelectedNames between the list box
''' and the kernel object. FillGroupTab selects the "not used" radio button, whose handler rebuilds
''' the list and ticks the stored members. m_blnInitDone stays False during these fills, so the
''' change handlers write nothing back to the object or the undo stack.
''' </summary>
Public Class TabGroup
    Inherits System.Windows.Forms.UserControl

    Public m_objwrp As LMHypKernelWrp11.CLMObject
    Public m_group As OBJGrp
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_ListSelectedNames() As String
    Public lang As String
    Public slang As String
    Private m_blnInitDone As Boolean = False
    Private m_hbitmaps() As Integer
    Private m_ResMan As New System.Resources.ResourceManager("IxnoLor.strings", Me.GetType().Assembly)

    'constructor
    Public Sub New(ByVal objmanage As OBJGrp, ByVal obj As LMHypKernelWrp11.CLMObject)
        MyBase.New()
        m_group = objmanage
        m_objwrp = obj
        m_objwrp.GetKernel(m_kernel)

        'Init des langues en cours
        Dim lngcurr As String
        Dim tablang() As String
        m_kernel.GetAppliactionLanguage(lngcurr)
        ' The application language must contain a hyphen, as in "fr-FR", which gives lang "fr" and
        ' slang "FR"; without one, tablang(1) does not exist.
        tablang = lngcurr.Split(New Char() {"-"c})
        lang = tablang(0)
        slang = tablang(1)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        lbElements.m_kernel = m_kernel

        ' Runs after InitializeComponent so that the controls it walks already exist.
        Call LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler lbElements.CheckedItemsChanged, AddressOf ElementsCheckChanged

    End Sub

    'inti control
    Public Sub Init()

        If m_blnInitDone Then
            Exit Sub
        End If
        ' Reads the kernel again because Reset may have bound a different object.
        m_objwrp.GetKernel(m_kernel)

        FillGroupTab()
        m_blnInitDone = True
    End Sub

    'reset contrtol for another object
    Public Sub Reset(ByVal objmanage As OBJGrp, ByVal obj As LMHypKernelWrp11.CLMObject)
        m_blnInitDone = False
        m_group = objmanage
        m_objwrp = obj
        ' Emptied so that no change of view saves the previous object's ticks, and "not used"
        ' cleared so that FillGroupTab checking it fills the list again.
        lbElements.ItemsClear()
        RadioShowNotUse.Checked = False
        Me.Init()
    End Sub

    'fill all controls with objwrp and general parameters
    Private Sub FillGroupTab()
        txtName.Text = m_group.ObjectName
        chkDisplayAppear.Checked = m_objwrp.IsInitialyVisible
        ' Loads the stored members before the radio button changes, because its handler ticks the
        ' items from this array.
        m_objwrp.GroupGetListObjects(m_ListSelectedNames)
        RadioShowNotUse.Checked = True

    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If m_kernel Is Nothing Then Exit Sub
        Dim vbHelp As New LMWebCreatorKernelRes11.VBHelpers
        If txtName.Text = "" Then
            MsgBox(m_ResMan.GetString("RES_EMPTY_NAME"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        ElseIf Not vbHelp.IsObjectNameValid(m_kernel, txtName.Text) Then
            MsgBox(m_ResMan.GetString("RES_BAD_JAVASCRIPT_NAME"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        ElseIf (m_kernel.IsObjectNameExist(txtName.Text) = True And txtName.Text <> m_group.ObjectName) Or txtName.Text = "Page" Then
            MsgBox(m_ResMan.GetString("RES_BAD_NAME_EXISTS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        Else
            m_objwrp.objectname = txtName.Text
        End If
    End Sub

    Private Sub RadioShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShowAll.CheckedChanged
        ' The button being unchecked saves the current ticks without a warning, so the rebuilt
        ' list for the other view can tick them again.
        If lbElements.Items.Count > 0 And Not RadioShowAll.Checked Then
            Me.SaveObjectList(False)
        End If
        If RadioShowAll.Checked Then
            Me.RefreshElementList(True)
            Me.SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub

    Private Sub RadioShowNotUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShowNotUse.CheckedChanged
        If lbElements.Items.Count > 0 And Not RadioShowNotUse.Checked Then
            Me.SaveObjectList(False)
        End If
        If RadioShowNotUse.Checked Then
            Me.RefreshElementList(False)
            Me.SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub

    Public Sub RefreshElementList(ByVal showAll As Boolean)
        lbElements.ItemsClear()
        Dim i As Object
        Dim tabSelectedNames() As String
        Dim tabObjNames() As String
        ' Icons are two pixels smaller than a row; an item height of 18 gives 16-pixel bitmaps.
        Dim bitmapSize As Integer = lbElements.ItemHeight - 2
        Dim tabObjTypes() As Integer
        Dim tabObjIndexes() As Integer
        ' m_hbitmaps is filled in parallel with tabObjNames, so m_hbitmaps(i) is the icon of
        ' tabObjNames(i).
        m_kernel.GetListObjectNameFull(tabObjNames, tabObjTypes, tabObjIndexes, m_hbitmaps, bitmapSize, bitmapSize)

        m_objwrp.GroupGetListObjects(tabSelectedNames)

        lbElements.BeginUpdate()
        Dim caption As String
        Dim iobj As LMHypKernelWrp11.CLMObject
        ' Walks backwards and stops at index 1, so tabObjNames(0) is never listed.
        For i = UBound(tabObjNames) To 1 Step -1
            caption = ""
            m_kernel.GetObjectFromName(tabObjNames(i), iobj)
            If Not iobj Is Nothing Then caption = iobj.Info
            ' Groups are left out, so a group cannot become a member of this one.
            If Not iobj Is Nothing AndAlso Not iobj.isGroup Then

                If iobj.groupName = "" Then
                    lbElements.Add(tabObjNames(i), caption, False, m_hbitmaps(i))
                ElseIf iobj.groupName = m_group.ObjectName Then
                    lbElements.Add(tabObjNames(i), caption, False, m_hbitmaps(i))
                ElseIf showAll Then
                    ' A member of another group is listed only in the "show all" view, with its
                    ' group appended, e.g. "Img1  (G2)"; SelectItemsFromList and SaveObjectList
                    ' strip that suffix again.
                    lbElements.Add(tabObjNames(i) & "  (" & iobj.groupName & ")", caption, False, m_hbitmaps(i))
                End If
            End If
        Next
        lbElements.EndUpdate()
    End Sub

    Public Sub SelectItemsFromList(ByVal list() As String)
        lbElements.BeginUpdate()
        ' A Nothing list ticks nothing. Items are only ticked here, never unticked, so the caller
        ' starts from a freshly cleared list.
        If Not list Is Nothing Then
            Dim i As Integer
            Dim j As Integer
            Dim nameWithoutGroupName As String
            Dim nameItem As String
            For i = 0 To UBound(list)
                For j = 0 To lbElements.Items.Count - 1
                    nameItem = lbElements.GetNameItem(j)
                    nameWithoutGroupName = list(i)
                    ' Removes the "  (group)" suffix so "Img1  (G2)" matches the stored name
                    ' "Img1".
                    If ((nameItem.IndexOf("  (") <> -1) And nameItem.EndsWith(")")) Then
                        nameItem = nameItem.Substring(0, nameItem.IndexOf("  ("))
                    End If
                    If nameWithoutGroupName = nameItem Then
                        lbElements.SetItemChecked(j, True)
                    End If
                Next
            Next
        End If
        lbElements.EndUpdate()
    End Sub

    Private Sub chkDisplayAppear_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDisplayAppear.CheckedChanged
        If Not m_blnInitDone Then Exit Sub
        ' The undo entry is pushed before the change so that it can restore the earlier
        ' visibility.
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_objwrp.IsInitialyVisible = chkDisplayAppear.Checked
    End Sub

    Private Sub ElementsCheckChanged()
        ' Ticks made by the fill code are ignored here; only changes made by the user reach the
        ' object.
        If Not m_blnInitDone Then Exit Sub
        If Not Me.SaveObjectList(True) Then
            ' The declined tick is taken back: the list is filled again with the group's members.
            m_blnInitDone = False
            m_objwrp.GroupGetListObjects(m_ListSelectedNames)
            Me.RefreshElementList(RadioShowAll.Checked)
            Me.SelectItemsFromList(m_ListSelectedNames)
            m_blnInitDone = True
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Changes the group's members only after the user has accepted, and after the undo entry
        ' has been pushed.
        m_objwrp.GroupSetListObjects(m_ListSelectedNames)
    End Sub

    'save objectList, and return false if objectlist from other group, and warnOtherGroup
    Private Function SaveObjectList(ByVal warnOtherGroup As Boolean) As Boolean
        Dim i As Integer
        Dim nameItem As String
        ' With an empty list, m_ListSelectedNames is left as it is and True is returned.
        If lbElements.Items.Count > 0 Then
            Dim otherGroup As Boolean = False
            m_ListSelectedNames = Nothing
            ' With no ticked items the upper bound is -1, which gives an empty array, so saving
            ' clears the members.
            ReDim Preserve m_ListSelectedNames(lbElements.CheckedItemsCount() - 1)
            For i = 0 To lbElements.CheckedItemsCount() - 1
                'retrieve item from last to first because they are sorted from last checking to first checking
                nameItem = lbElements.GetCheckedItem(lbElements.CheckedItemsCount() - 1 - i)
                If ((nameItem.IndexOf("  (") <> -1) And nameItem.EndsWith(")")) Then
                    nameItem = nameItem.Substring(0, nameItem.IndexOf("  ("))
                    ' Any ticked item that carries a group suffix sets the flag, which makes the
                    ' warning below appear.
                    otherGroup = True
                End If
                m_ListSelectedNames(i) = nameItem
            Next
            If otherGroup And warnOtherGroup Then
                Dim result As Integer
                result = MsgBox(m_ResMan.GetString("RES_OBJ_FROM_OTHER_GROUP"), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, m_ResMan.GetString("RES_WARNING"))
                'Return false if answer is NO
                If result = MsgBoxResult.No Then
                    ' m_ListSelectedNames has already been overwritten at this point, so after a
                    ' No, ElementsCheckChanged reloads it from the object.
                    Return False
                End If
            End If
        End If
        Return True
    End Function

End Class
