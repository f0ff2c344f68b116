' Stand-in for the hardware licence key. No key is present here, so the check always refuses:
' no setting, date, file or argument lets it pass.

Namespace RIHWSty

    Public Class STYClass

        ''' <summary>
        ''' What IsSecurityOK answers: no licence key was found.
        ''' </summary>
        Private Const NoKeyFound As Integer = -1

        Private mEngineSTYSetting As STYSettings

        ''' <summary>
        ''' The security settings that the test expects of the key.
        ''' </summary>
        Public Property EngineSTYSetting() As STYSettings
            Get
                Return mEngineSTYSetting
            End Get
            Set(ByVal value As STYSettings)
                mEngineSTYSetting = value
            End Set
        End Property

        Public Function IsSecurityOK(ByVal dbSettings As String) As Integer
            Return NoKeyFound
        End Function

    End Class

End Namespace
