' Stand-in for Internet Explorer's COM interop types (mshtml), which no registry serves and these
' machines lack: only the members UserBrowers.HtmlSelectShow calls. On Windows the real interop
' assembly takes its place.
Namespace Global.mshtml
    Public Interface IHTMLDocument2
        ReadOnly Property selection As IHTMLSelectionObject
    End Interface

    Public Interface IHTMLSelectionObject
        ReadOnly Property type As String
        Function createRange() As Object
    End Interface

    Public Interface IHTMLTxtRange
        ReadOnly Property htmlText As String
    End Interface
End Namespace
