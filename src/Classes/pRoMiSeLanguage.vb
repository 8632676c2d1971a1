Namespace pRoMiSeLanguage
    Public Class Language_Data
        Public Property Lang As String
    End Class

    Public Class pRoMiSeLanguage
        'Texts of a page's group in one language from the language file; itemID -1 gives every item of the group, in order
        Public Shared Function ListLangInfo(ByVal pageID As Integer, ByVal groupID As Integer, ByVal itemID As Integer, ByVal langID As Integer, ByVal fileName As String) As List(Of Language_Data)
            Dim doc As XDocument = XDocument.Parse(IO.File.ReadAllText(fileName))
            Return (From item In doc.<Language>.<Page>.Where(Function(p) p.@ID = CStr(pageID)).<Group>.Where(Function(g) g.@ID = CStr(groupID)).<Item>
                    Where itemID = -1 OrElse item.@ID = CStr(itemID)
                    Select New Language_Data With {.Lang = item.<Lang>.Where(Function(l) l.@ID = CStr(langID)).Value}).ToList()
        End Function
    End Class
End Namespace
