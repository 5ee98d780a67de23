' Provides a modal dialog for editing a group object: its name, whether it starts visible, and
' which page objects belong to it. The constructor reads the kernel and the application language,
' and the first activation fills the fields and loads the current member names into
' m_ListSelectedNames. The two radio buttons rebuild the checklist, either with only free objects
' and this group's members, or with members of other groups marked by a "  (group)" suffix. Each
' switch saves the checked names first and then re-checks them in the new view. OK writes the
' stored list and the visibility flag back to the object.
Imports LMWebCreatorKernelRes11

Public Class FormGroup
    Inherits System.Windows.Forms.Form

    Public m_objwrp As LMHypKernelWrp11.CLMObject
    Public m_group As OBJGrp
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Checked member names with any "  (group)" suffix removed; this is the state carried across
    ''' list rebuilds and written on OK.
    ''' </summary>
    Private m_ListSelectedNames() As String
    Private m_title As String
    Public lang, slang As String 'Language File
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' Icon handles filled by GetListObjectNameFull, indexed in step with the object name array.
    ''' </summary>
    Private m_hbitmaps() As Integer
    Private m_ResMan As Resources.ResourceManager = New Resources.ResourceManager("IxnoLor.strings", Me.GetType().Assembly)

    Public Sub New(ByVal objmanage As OBJGrp, ByVal obj As LMHypKernelWrp11.CLMObject)
        m_group = objmanage
        m_objwrp = obj
        ' load kernel
        m_objwrp.GetKernel(m_kernel)

        'Language Settings - Get Application Language (English etc)
        Dim strLang As String = Nothing
        m_kernel.GetAppliactionLanguage(strLang)
        ' Expects a tag with a hyphen, so "en-US" gives lang "en" and slang "US"; with no hyphen,
        ' sLangs(1) does not exist.
        Dim sLangs As String() = strLang.Split("-"c)
        lang = sLangs(0)
        slang = sLangs(1)

        InitializeComponent()
        ' The list control exists only after InitializeComponent, so the kernel is handed to it
        ' here.
        lbElements.m_kernel = m_kernel
        VBHelpers.LMInitControls(Me.Controls)
    End Sub

    Private Sub ButOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButOk.Click
        ' False means the user declined the other-group warning, so the dialog stays open and
        ' nothing is written.
        If Not SaveObjectList(True) Then
            Exit Sub
        End If
        m_objwrp.isInitialyvisible = chkDisplayAppear.Checked
        m_objwrp.groupsetlistobjects(m_ListSelectedNames)
        ' Setting DialogResult closes the modal dialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function SaveObjectList(warnOtherGroup As Boolean) As Boolean
        'Enumeration of selected items
        If lbElements.Items.Count > 0 Then
            Dim i As Integer
            Dim objectsFromOtherGroups As Boolean = False
            ' If the checklist is empty this whole block is skipped, and the previously stored
            ' names are kept.
            m_ListSelectedNames = Nothing
            ReDim Preserve m_ListSelectedNames(0 To lbElements.CheckedItemsCount - 1)
            For i = 0 To lbElements.CheckedItemsCount - 1
                ' Reads checked items from last to first, so with 3 checked items, slot 0 gets
                ' checked item 2.
                Dim str As String = lbElements.GetCheckedItem(lbElements.CheckedItemsCount - 1 - i)
                ' Matches the suffix format built in RefreshElementList, for example "Button1
                ' (Menu)" becomes "Button1".
                If (str.IndexOf("  (") <> -1) And (str.EndsWith(")")) Then
                    str = str.Substring(0, str.IndexOf("  ("))
                    objectsFromOtherGroups = True
                End If
                m_ListSelectedNames(i) = str
            Next i

            'Ask confirmation on OK only, and only if objects from other groups have been added in the list
            If objectsFromOtherGroups And warnOtherGroup Then
                Dim nResp As MsgBoxResult
                nResp = MsgBox(m_ResMan.GetString("RES_OBJ_FROM_OTHER_GROUP"), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, m_ResMan.GetString("RES_WARNING"))

                ' No keeps the dialog open and leaves the member list and the visibility
                ' flag unwritten.
                If nResp = MsgBoxResult.No Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        'Do not fill again if has been done
        If m_blnInitDone Then Exit Sub
        ' The base title is captured once so that SetTitle replaces the group name instead of
        ' appending to it repeatedly.
        m_title = Text
        SetTitle()

        'Read general information
        m_objwrp.GetKernel(m_kernel) 'Prepare the Kernel 

        FillGeneralTab()
        FillGroupTab()

        m_blnInitDone = True
    End Sub

    Private Sub FillGeneralTab()
        'Bg size and position
        Dim width As Integer
        Dim height As Integer

        m_group.GetDefaultWH(width, height)

        Dim posX As Long
        Dim posY As Long
        m_kernel.GetDefaultPosition(posX, posY, width, height)
    End Sub

    Private Sub FillGroupTab()
        txtName.Text = m_group.ObjectName
        chkDisplayAppear.Checked = m_objwrp.isInitialyvisible
        ' The stored names must be loaded before the next line, because checking the radio runs
        ' its CheckedChanged handler, which rebuilds the list and checks these names.
        m_objwrp.groupGetListObjects(m_ListSelectedNames)
        RadioShowNotUse.Checked = True
    End Sub

    Private Sub SetTitle()
        Text = m_title & " (" + m_group.ObjectName + ")"
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        ' No name checks run while no kernel is set.
        If m_kernel Is Nothing Then Exit Sub
        Dim vh As VBHelpers = New VBHelpers()
        If txtName.Text = "" Then
            MsgBox(m_ResMan.GetString("RES_EMPTY_NAME"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        ElseIf Not vh.IsObjectNameValid(m_kernel, txtName.Text) Then
            MsgBox(m_ResMan.GetString("RES_BAD_JAVASCRIPT_NAME"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        ElseIf (m_kernel.IsObjectNameExist(txtName.Text) = -1 And txtName.Text <> m_group.ObjectName) Or (txtName.Text = "Page") Then
            MsgBox(m_ResMan.GetString("RES_BAD_NAME_EXISTS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            e.Cancel = True
        Else
            ' The rename is written to the object here, when the field validates, not when OK is
            ' pressed.
            m_objwrp.objectname = txtName.Text
            SetTitle()
        End If
    End Sub

    Private Sub RadioShowAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioShowAll.CheckedChanged
        ' Each radio sees CheckedChanged when it is unchecked as well; that event saves the
        ' current checks without the warning before the other view replaces the list.
        If (lbElements.Items.Count > 0) And (Not RadioShowAll.Checked) Then
            'Save selected items
            SaveObjectList(False)
        End If
        'Fill item list
        If RadioShowAll.Checked Then
            RefreshElementList(True)
            SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub

    Private Sub RadioShowNotUse_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioShowNotUse.CheckedChanged
        If (lbElements.Items.Count > 0) And (Not RadioShowNotUse.Checked) Then
            'Save selected items
            SaveObjectList(False)
        End If
        'Fill item list
        If RadioShowNotUse.Checked Then
            RefreshElementList(False)
            SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub

    Public Sub RefreshElementList(ByVal showAll As Boolean)
        lbElements.ItemsClear()
        Dim i As Object
        Dim arySelectedNames() As String
        Dim strAllObjectNames() As String
        Dim intAllObjectTypes() As Integer
        Dim intAllObjectIndexes() As Integer

        'Size of the element icons
        Dim bitmapSize As Integer

        ' Icons are two pixels smaller than a row, so an item height of 18 gives 16 by 16 icons.
        bitmapSize = lbElements.ItemHeight - 2
        m_kernel.GetListObjectNameFull(strAllObjectNames, intAllObjectTypes, intAllObjectIndexes, m_hbitmaps, bitmapSize, bitmapSize)

        m_objwrp.groupgetlistobjects(arySelectedNames)

        lbElements.BeginUpdate()
        ' Walks the kernel's list backwards and stops at index 1, so entry 0 is never listed.
        ' Group objects and names the kernel cannot resolve are skipped.
        For i = UBound(strAllObjectNames) To 1 Step -1
            Dim objinfo As String = ""
            Dim objwrp As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(strAllObjectNames(i), objwrp)
            If objwrp IsNot Nothing Then
                objinfo = objwrp.info
            End If
            If objwrp IsNot Nothing AndAlso Not objwrp.isGroup Then
                If objwrp.groupName = "" Then
                    lbElements.Add(strAllObjectNames(i), objinfo, False, m_hbitmaps(i))
                ElseIf objwrp.groupName = m_group.ObjectName Then
                    lbElements.Add(strAllObjectNames(i), objinfo, False, m_hbitmaps(i))
                Else
                    ' Members of other groups appear only in the show-all view, tagged with their
                    ' group name so that a save can detect and strip it.
                    If showAll Then
                        lbElements.Add(strAllObjectNames(i) & "  (" & objwrp.groupName & ")", objinfo, False, m_hbitmaps(i))
                    End If
                End If
            End If
        Next i
        lbElements.EndUpdate()
    End Sub

    ''' <summary>
    ''' Items were just added unchecked, so only the names matched here end up checked. A Nothing
    ''' list leaves all items unchecked.
    ''' </summary>
    Public Sub SelectItemsFromList(ByRef list() As String)
        Dim i, j As Integer
        lbElements.BeginUpdate()
        If list IsNot Nothing Then
            For i = 0 To UBound(list)
                For j = 0 To lbElements.Items.Count - 1
                    Dim str As String = lbElements.GetNameItem(j)
                    Dim strlist As String = list(i)
                    If (str.IndexOf("  (") <> -1) And (str.EndsWith(")")) Then
                        str = str.Substring(0, str.IndexOf("  ("))
                    End If
                    If strlist = str Then
                        lbElements.SetItemChecked(j, True)
                    End If
                Next
            Next
        End If
        lbElements.EndUpdate()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Return True
        ElseIf keyData = Keys.Enter Then
            'Hide dropdown before closing the window
            ButOk.Focus()
            ButOk_Click(Nothing, Nothing)
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

End Class
