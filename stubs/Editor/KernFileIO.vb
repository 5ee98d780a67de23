' Stand-in for the editor's library KernFileIO: a page file read and written a line at a time.
Namespace KernFileIO

    Public Class KernFileIO
        Private m_writer As IO.StreamWriter
        Private m_reader As IO.StreamReader

        Public Sub New(ByVal path As String, ByVal write As Boolean)
            If write Then
                m_writer = New IO.StreamWriter(path)
            Else
                m_reader = New IO.StreamReader(path)
            End If
        End Sub

        Public Sub WriteString(ByVal str As String)
            m_writer.WriteLine(str)
        End Sub

        ' Gives Nothing past the end of the file.
        Public Sub LoadStringW(ByRef str As String)
            str = m_reader.ReadLine()
        End Sub

        Public Sub Close()
            If m_writer IsNot Nothing Then m_writer.Close()
            If m_reader IsNot Nothing Then m_reader.Close()
        End Sub
    End Class

End Namespace
