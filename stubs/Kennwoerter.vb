''' <summary>
''' Stand-in for the database passwords, hidden strings of the maker that are not part of this
''' project. They give an empty password; the SQLite stand-in of the Access engine needs none.
''' </summary>
Module Kennwoerter
    Friend Function hppw() As String
        Return ""
    End Function

    Friend Function rtpw() As String
        Return ""
    End Function
End Module
