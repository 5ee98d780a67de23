' OBJGrp manages a group element: Init binds it to a kernel object wrapper, flags it as a group
' and as virtual, loads its thumbnail and removes the "Show();" and "Hide();" entries from its
' action list. Only the group's open state is persisted, as a single value written by Save and
' read back by Load. ExportToDHTML writes a script array listing the names of the published
' objects whose groupName equals the given userid, then a line that registers the group with that
' array. Most members use m_objectwrp or m_kernel, so Init must run before them.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.IO
Imports System.Resources
Imports System.Windows.Forms

Imports KernManage
Imports LMHypKernelWrp11
Imports KernelManageObject
Imports KernFileIO
Imports LMWebCreatorKernelRes11

Public Class OBJGrp
    Inherits CLMManageObject
    Private m_kernel As CLMKernel
    Private m_kernelmanage As CKernelManage
    Public m_bmpThumbnail As Bitmap
    Private m_ResMan As ResourceManager

    Public Sub New()
        ' Init reads the thumbnail from these resources and GetPresetName reads the abbreviated
        ' name from them.
        m_ResMan = New ResourceManager("IxnoLor.strings", Me.GetType.Assembly)
    End Sub

    Private Sub RemoveActions()
        Dim listaction() As String
        Dim listactiondesc() As String
        Dim i, nb As Integer

        m_objectwrp.GetActionsName(listaction)
        m_objectwrp.GetActionsDescription(listactiondesc)
        nb = listaction.Count
        ' Both arrays hold two fewer entries than the action list, so the list is expected to
        ' contain both "Show();" and "Hide();" exactly once; for example, 5 actions give arrays of
        ' 3.
        Dim noaction(nb - 1 - 2) As String
        Dim noactiondesc(nb - 1 - 2) As String
        Dim ncount As Integer = 0
        For i = 0 To nb - 1
            ' Names and descriptions are copied at the same index, which keeps each name paired
            ' with its description.
            If (((listaction(i) = "Show();") = False) And ((listaction(i) = "Hide();") = False)) Then
                noaction(ncount) = listaction(i)
                noactiondesc(ncount) = listactiondesc(i)
                ncount += 1
            End If
        Next
        m_objectwrp.SetActionsNameDescription(noaction, noactiondesc)
    End Sub
    Public Overrides Sub Init(ByVal objet As Object)
        ' This must be assigned first, because the m_objectwrp property used by every later step
        ' reads this field.
        m_privateobjectwrp = objet
        m_objectwrp.GetKernel(m_kernel)
        m_kernelmanage = New CKernelManage
        m_netcomclass = New IxnoLor.GroupPropertyClass(m_objectwrp, Me)
        m_objectwrp.isGroup = True
        m_bmpThumbnail = CType(m_ResMan.GetObject("ImageThumbnail"), System.Drawing.Bitmap)
        ' Magenta pixels become transparent, so they do not show in the thumbnail.
        m_bmpThumbnail.MakeTransparent(Color.Magenta)

        RemoveActions()
        Me.IsVirtual = True
    End Sub
    Public Overrides ReadOnly Property ObjectName() As String
        Get
            ' Before Init has run there is no wrapper, so an empty name is returned.
            If m_objectwrp Is Nothing Then
                Return ""
            Else
                Return m_objectwrp.objectname
            End If
        End Get
    End Property

    Public ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return CType(m_privateobjectwrp, CLMObject)
        End Get
    End Property

    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        'read display list file in UC file
        Dim str As String
        ' Any failure, whether reading the string or converting it to Boolean, makes Load report
        ' False.
        Try
            fio.LoadStringW(str)
            m_objectwrp.IsGroupOpen = CType(str, Boolean)
        Catch
            Return False
        End Try
        Return True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        Return "GROUP {"
    End Function

    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        ' CInt(True) is -1 in VB, so negating it writes 1 for open and 0 for closed; Load turns
        ' "1" back into True and "0" into False.
        fio.WriteString(-CInt(m_objectwrp.IsGroupOpen))
        Return True
    End Function

    Public Overrides Function Modify() As Boolean
        Dim frm As New FormGroup(Me, m_objectwrp)
        Dim result As Boolean = False
        ' Only OK counts as a modification, and the form is disposed whatever the result.
        If frm.ShowDialog() = DialogResult.OK Then
            result = True
        End If
        frm.Dispose()
        frm = Nothing
        Return result
    End Function

    Public Overrides Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)

    End Sub

    Public Overrides Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        graf.DrawImage(m_bmpThumbnail, 0, 0, wi, hi)
    End Sub

    Public Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
        Return True
    End Function

    Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        MyBase.ExportHTMLLayoutObjectPre(fio, strFrameStart, strFrameEnd, alt, userid, tab)
        Return True
    End Function

    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        fio.WriteString("objlist = new Array();")
        Dim lname() As String
        Dim obj As CLMObject
        m_kernel.GetListObjectName(lname)
        If lname Is Nothing Then
            Return False
        End If
        Dim j, k As Integer
        k = 0
        ' The loop starts at index 1, so the first name in the kernel's list is never exported.
        For j = 1 To lname.Count - 1
            m_kernel.GetObjectFromName(lname(j), obj)
            If obj Is Nothing Then
                Continue For
            End If
            If obj.PublishOnInternet = False Then
                Continue For
            End If
            ' Objects are kept only when their groupName equals userid, which selects this group's
            ' members.
            If obj.groupName <> userid Then
                Continue For
            End If
            Dim mgobj As CLMManageObject = m_kernelmanage.GetManageObjectFromName(m_kernel, lname(j))

            If mgobj IsNot Nothing Then
                ' Members whose manage object is of the type named LMForm are left out of the
                ' list.
                If mgobj.GetType().Name = "LMForm" Then
                    Continue For
                End If
            End If
            ' k counts only written entries, so the indices stay contiguous; if names 1 and 3
            ' qualify, they become objlist[0] and objlist[1].
            fio.WriteString("objlist[" & k & "] = """ & lname(j) & """;")
            k += 1
        Next
        ' The initial visibility is written as 1 or 0, using the same negation as Save.
        fio.WriteString("LMObjects[objindex++] = LMGroup(""" & userid & """," & -CInt(m_objectwrp.IsInitialyVisible) & ",objlist);")
        Return True
    End Function

    Public Overrides Function GetPresetName() As String
        Return m_ResMan.GetString("RES_ABRVNAME")
    End Function

    Public Overrides Function GetPropertyClass() As Object
        Return m_netcomclass
    End Function

    Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)
        Dim uc As TabGroup
        ' One tab control per dllname is kept in the shared dictionary: the first call builds and
        ' caches it, and later calls reset the cached control for this object.
        If CLMManageObject.m_tabelems.ContainsKey(m_objectwrp.dllname) = False Then
            uc = New TabGroup(Me, m_objectwrp)
            uc.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            uc.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.WindowText)
            uc.Dock = System.Windows.Forms.DockStyle.Fill
            uc.Init()
            CLMManageObject.m_tabelems.Add(m_objectwrp.dllname, uc)
        Else
            uc = CType(CLMManageObject.m_tabelems(m_objectwrp.dllname), TabGroup)
            uc.Reset(Me, m_objectwrp)
        End If
        tab.Controls.Add(uc)
    End Sub

    Public Overrides Sub CopyFrom(ByVal obj As KernelManageObject.CLMManageObject)
    End Sub

    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        ' A zero default width and height means the group gets no size of its own.
        w = 0
        h = 0
    End Sub

    Public Overrides Function WantLink() As Integer
        Return 0
    End Function

    Public Overrides Function WantDefaultMouseEvents() As Boolean
        Return False
    End Function

    Public Overrides Function WantDefaultVisualActions() As Boolean
        Return True
    End Function

    Public Overrides Function WantDefaultControlBarActions() As Boolean
        Return False
    End Function

    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        ' tab is typed as Object, so Visible is set through late binding, which hides the tab.
        tab.Visible = False
    End Sub
End Class
