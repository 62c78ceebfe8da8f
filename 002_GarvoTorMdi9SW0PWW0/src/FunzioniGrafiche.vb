Namespace Global.GarvoTor
    ''' <summary>
    ''' Window helpers the program imports as GarvoTor.FunzioniGrafiche: child window sizes and the
    ''' F1 help of a form.
    ''' </summary>
    Public Module FunzioniGrafiche

        ''' <summary>A size for a child window: the value itself when positive, else 0.</summary>
        Public Function AdattaHeightEWidth(ByVal Valore As Long) As Long
            Try
                If Valore > 0 Then
                    AdattaHeightEWidth = Valore
                    Exit Function
                End If
            Catch
                ControllaErrori("Function AdattaHeightEWidth of Module FunzioniGrafiche")
            End Try
        End Function

        ''' <summary>
        ''' F1 on FrmPass opens the program's help page nameKey, in the Help folder beside the
        ''' program. HProv is late bound: HelpNamespace, SetHelpNavigator, SetHelpKeyword.
        ''' </summary>
        Public Sub AssegnaHelp(ByRef FrmPass As Object, ByRef HProv As Object, ByVal nameKey As String)
            HProv.HelpNamespace = Mdi_9SW0PWW0.DirPrinc & "Help\" & nameKey
            HProv.SetHelpNavigator(FrmPass, HelpNavigator.Topic)
            HProv.SetHelpKeyword(FrmPass, nameKey)
        End Sub
    End Module
End Namespace
