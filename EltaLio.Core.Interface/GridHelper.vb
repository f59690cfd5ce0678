''' <summary>
''' Converts a Janus GridEX layout to and from a string by round-tripping it through an in-memory
''' stream with a StreamReader or StreamWriter. When nothing was written to the buffer,
''' SetLayoutString saves the grid's current layout into it and reloads that, so the grid keeps its
''' layout.
''' </summary>
Friend Module GridHelper

#Region "GridEX layout"
    Public Function GetLayoutString(ByVal gridex As Janus.Windows.GridEX.GridEX) As String
        Dim buffer As IO.MemoryStream = New IO.MemoryStream
        gridex.SaveLayoutFile(buffer)
        buffer.Position = 0
        Dim reader As New IO.StreamReader(buffer)
        GetLayoutString = reader.ReadToEnd
        reader.Close()
        buffer.Close()
    End Function
    Public Sub SetLayoutString(ByVal gridex As Janus.Windows.GridEX.GridEX, ByVal layout As String)
        Dim buffer As IO.MemoryStream = New IO.MemoryStream
        Dim writer As New IO.StreamWriter(buffer)
        writer.Write(layout)
        writer.Flush()
        If buffer.Length = 0 Then gridex.SaveLayoutFile(buffer)
        buffer.Position = 0
        gridex.LoadLayoutFile(buffer)
        writer.Close()
        buffer.Close()
    End Sub
#End Region

End Module
