Namespace My.Resources
    'Zugriff auf My\Resources\Resource1.resx (Meldungstexte)
    Friend Module Resource1
        Private rm As Global.System.Resources.ResourceManager
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If rm Is Nothing Then rm = New Global.System.Resources.ResourceManager("DBConnect.Resource1", GetType(Resource1).Assembly)
                Return rm
            End Get
        End Property
        Friend ReadOnly Property noprog() As String
            Get
                Return ResourceManager.GetString("noprog")
            End Get
        End Property
        Friend ReadOnly Property programm() As String
            Get
                Return ResourceManager.GetString("programm")
            End Get
        End Property
        Friend ReadOnly Property intester() As String
            Get
                Return ResourceManager.GetString("intester")
            End Get
        End Property
        Friend ReadOnly Property geladen() As String
            Get
                Return ResourceManager.GetString("geladen")
            End Get
        End Property
        Friend ReadOnly Property voltechp() As String
            Get
                Return ResourceManager.GetString("voltechp")
            End Get
        End Property
    End Module
End Namespace
