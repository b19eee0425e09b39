''' <summary>
''' Holds a serializable list of shown tabs. addTab appends a TabContent only if neither that object
''' nor any tab with equal Text is stored yet, and removeTab drops it when present.
''' </summary>
<System.Serializable()> Public Class TabStorage

    Public TabsShown As New ArrayList

    Public Sub addTab(ByRef t As TabContent)
        If Not TabsShown.Contains(t) Then
            Dim addIt As Boolean = True
            For Each tt As TabContent In TabsShown
                If String.Compare(tt.Text, t.Text) = 0 Then
                    addIt = False
                End If
            Next
            If addIt Then TabsShown.Add(t)
        End If
    End Sub
    Public Sub removeTab(ByRef t As TabContent)
        If TabsShown.Contains(t) Then TabsShown.Remove(t)
    End Sub

End Class
