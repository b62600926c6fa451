''' <summary>
''' Messages to the user, with the program's title.
''' </summary>
Module Meldungen

    ''' <summary>
    ''' Shows msg and then puts the focus on ctl, the field the message is about. schalter is
    ''' taken as the callers pass it; no message depends on it.
    ''' </summary>
    Friend Sub show_msg(ByVal msg As String, Optional ByVal ctl As Control = Nothing, Optional ByVal schalter As Boolean = False,
                        Optional ByVal style As MsgBoxStyle = MsgBoxStyle.Information)
        MsgBox(msg, style, header)
        If ctl IsNot Nothing Then ctl.Focus()
    End Sub

    ''' <summary>
    ''' Reports an error caught by an On Error handler, with the name of the procedure.
    ''' </summary>
    Friend Sub err_handle(ByVal prozedur As String, ByVal e As ErrObject)
        MsgBox("Fehler " & e.Number & " in " & prozedur & ": " & e.Description, MsgBoxStyle.Exclamation, header)
    End Sub

    ''' <summary>
    ''' The name of the procedure that reads this property.
    ''' </summary>
    Friend ReadOnly Property CurrentSubOrFunctionName As String
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Get
            Return New Diagnostics.StackFrame(1).GetMethod().Name
        End Get
    End Property

End Module
