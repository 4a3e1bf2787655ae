''' <summary>
''' The routines behind the add-in's menu items and shortcuts, and the values the library classes
''' hand back through it.
''' </summary>
Module modMain

    ''' <summary>The code and note of the snippet last read by clsCode.Retrieve_Code_Text.</summary>
    Public CodeString As String = String.Empty
    Public NoteString As String = String.Empty
    ''' <summary>Set by clsVBACode.Delete_SubGroup when snippets still use the sub group.</summary>
    Public Status As Boolean = False

    Public Sub Retrieve_Snippet_Code_SQL(ByVal App As Excel._Application, ByVal MainGroup As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub Retrieve_Procedure(ByVal App As Excel._Application)
        Throw New NotImplementedException()
    End Sub

    Public Sub Retrieve_Module(ByVal App As Excel._Application)
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Insert_Code(ByVal MainGroup As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Code_Library()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Search()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Display_Settings_VBA()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Batch()
        Throw New NotImplementedException()
    End Sub

    Public Sub Wizard_NET_Connection()
        Throw New NotImplementedException()
    End Sub

    Public Sub Wizard_DataLink_Connection()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Connections_Library()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_Path()
        Throw New NotImplementedException()
    End Sub

    Public Sub View_Help(ByVal sPath As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub Visit_Link()
        Throw New NotImplementedException()
    End Sub

    Public Sub Show_About()
        With My.Application.Info
            MessageBox.Show(.Title & " " & .Version.ToString() & vbNewLine & vbNewLine & .Description & vbNewLine & .Copyright,
                            .Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End With
    End Sub

End Module
