' Stand-in for the editor's kernel library LMHypKernelWrp11: the page's objects, kept in memory.
Namespace LMHypKernelWrp11

    Public Class CLMKernel
        Private m_objects As New List(Of CLMObject)
        ' The culture of the editor's user interface, such as "en-US".
        Public Language As String = "en-US"
        Public PageWidth As Integer = 800
        Public PageHeight As Integer = 600
        Public UndoSteps As Integer = 0

        Public Sub New()
            AddObject("Page", "")
        End Sub

        ' Adds an object at the end of the page; entry 0 is the page itself.
        Public Function AddObject(ByVal name As String, ByVal dllname As String) As CLMObject
            Dim obj As New CLMObject(Me)
            obj.m_name = name
            obj.dllname = dllname
            m_objects.Add(obj)
            Return obj
        End Function

        Public Sub GetListObjectName(ByRef names() As String)
            names = m_objects.ConvertAll(Function(o) o.objectname).ToArray()
        End Sub

        ' The stand-in keeps no icons, so every bitmap handle is 0.
        Public Sub GetListObjectNameFull(ByRef names() As String, ByRef types() As Integer, ByRef indexes() As Integer, ByRef hbitmaps() As Integer, ByVal w As Integer, ByVal h As Integer)
            GetListObjectName(names)
            ReDim types(names.Length - 1)
            ReDim indexes(names.Length - 1)
            ReDim hbitmaps(names.Length - 1)
            For i As Integer = 0 To names.Length - 1
                indexes(i) = i
            Next
        End Sub

        Public Sub GetObjectFromName(ByVal name As String, ByRef obj As CLMObject)
            obj = m_objects.Find(Function(o) o.objectname = name)
        End Sub

        Public Function IsObjectNameExist(ByVal name As String) As Boolean
            Return m_objects.Exists(Function(o) o.objectname = name)
        End Function

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = Language
        End Sub

        ' Centres an object of the given size on the page.
        Public Sub GetDefaultPosition(ByRef x As Long, ByRef y As Long, ByVal w As Integer, ByVal h As Integer)
            x = (PageWidth - w) \ 2
            y = (PageHeight - h) \ 2
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal merge As Boolean)
            UndoSteps += 1
        End Sub

        Public Sub UndoPropertyMarkBegin(ByVal merge As Boolean)
            UndoSteps += 1
        End Sub

        Friend ReadOnly Property Objects() As List(Of CLMObject)
            Get
                Return m_objects
            End Get
        End Property
    End Class

    Public Class CLMObject
        Private m_kernel As CLMKernel
        Friend m_name As String
        Private m_actions As String() = {"Show();", "Hide();", "MoveTo(x,y);", "SetZIndex(z);"}
        Private m_descriptions As String() = {"Shows the element", "Hides the element", "Moves the element to x, y", "Puts the element on layer z"}
        Public info As String = ""
        Public dllname As String
        Public isGroup As Boolean
        Public groupName As String = ""
        Public PublishOnInternet As Boolean = True
        Public IsInitialyVisible As Boolean = True
        Public IsGroupOpen As Boolean
        ' The manage object that the editor attached to this object.
        Public ManageObject As KernelManageObject.CLMManageObject

        Friend Sub New(ByVal kernel As CLMKernel)
            m_kernel = kernel
        End Sub

        ' Renaming a group takes its members along.
        Public Property objectname() As String
            Get
                Return m_name
            End Get
            Set(ByVal value As String)
                For Each o As CLMObject In m_kernel.Objects
                    If isGroup And o.groupName = m_name Then o.groupName = value
                Next
                m_name = value
            End Set
        End Property

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub GetActionsName(ByRef names() As String)
            names = m_actions
        End Sub

        Public Sub GetActionsDescription(ByRef descriptions() As String)
            descriptions = m_descriptions
        End Sub

        Public Sub SetActionsNameDescription(ByVal names() As String, ByVal descriptions() As String)
            m_actions = names
            m_descriptions = descriptions
        End Sub

        Public Sub GroupGetListObjects(ByRef names() As String)
            names = m_kernel.Objects.FindAll(Function(o) o.groupName = m_name).ConvertAll(Function(o) o.m_name).ToArray()
        End Sub

        ' The listed objects join this group; former members that are not listed leave it.
        Public Sub GroupSetListObjects(ByVal names() As String)
            If names Is Nothing Then names = New String() {}
            For Each o As CLMObject In m_kernel.Objects
                If Array.IndexOf(names, o.m_name) >= 0 Then
                    o.groupName = m_name
                ElseIf o.groupName = m_name Then
                    o.groupName = ""
                End If
            Next
        End Sub
    End Class

End Namespace
