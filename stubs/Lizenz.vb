''' <summary>
''' Stand-in for the maker's licence decoder, which is not part of this project. It decodes
''' nothing and grants nothing: no customer, no licences, no demo, every property False. So the
''' program's licence check refuses every start.
''' </summary>
Friend Class lizenz
    Friend ReadOnly Property customer As String = ""
    Friend ReadOnly Property NoOfLicences As Integer = 0
    Friend ReadOnly Property isDemo As Boolean = False

    Friend Sub extract_lizinfo(ByVal licence As String)
    End Sub

    Friend Function PropertiesAsBool(ByVal index As Integer) As Boolean
        Return False
    End Function
End Class
