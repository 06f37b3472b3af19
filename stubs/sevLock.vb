' Stands in for sevSoft.sevLock, the licence/trial library of the analysis program.
' A real trial counter per AppId, kept in a small file in the user's application data folder.
' It never registers: no key exists, IsRegistered is always False and ReadKeyFile always refuses.

Namespace sevSoft

    Public Class sevLock

        Public Enum sevLockUserMode
            umCounter = 0
        End Enum

        Public Enum sevLockErrCode
            ecNone = 0
            ecKeyFileNotFound = 2
            ecKeyInvalid = 3
            ecTimeComp = 7
        End Enum

        Public Enum sevLockUserData
            uUserID = 0
            lud_User = 1
            lud_Firma = 2
            lud_AdrZeile1 = 3
            lud_PLZ = 4
            lud_Ort = 5
            lud_Key = 6
        End Enum

        Private ReadOnly _Key As String
        Private _AppId As String = ""
        Private _Expired As Boolean
        Public Property UserMode As sevLockUserMode
        Public Property ErrCode As sevLockErrCode
        Public ReadOnly Property StartedCount As Integer
        Public ReadOnly Property DaysUsed As Integer
        Public ReadOnly Property InstallDate As Date
        Public ReadOnly Property LastRunDate As Date

        Public Sub New(ByVal Key As String)
            _Key = Key
        End Sub

        ' Setting the AppId loads the counter of this application and counts this start.
        Public Property AppId As String
            Get
                Return _AppId
            End Get
            Set(value As String)
                _AppId = value
                CountStart()
            End Set
        End Property

        Public ReadOnly Property IsRegistered As Boolean
            Get
                Return False
            End Get
        End Property

        ' Once set, the expiry is kept in the counter file.
        Public Property Expired As Boolean
            Get
                Return _Expired
            End Get
            Set(value As Boolean)
                If value And Not _Expired Then
                    _Expired = True
                    Save()
                End If
            End Set
        End Property

        ' No registration data exists.
        Public ReadOnly Property UserData(ByVal Field As sevLockUserData) As String
            Get
                Return ""
            End Get
        End Property

        ' No key file is ever accepted.
        Public Function ReadKeyFile(ByVal FileName As String, ByVal Silent As Boolean) As Long
            If File.Exists(FileName) Then
                ErrCode = sevLockErrCode.ecKeyInvalid
            Else
                ErrCode = sevLockErrCode.ecKeyFileNotFound
            End If
            Return 0
        End Function

        ' Serial number of the machine: taken from /etc/machine-id (or the machine name), as a number.
        Public Function VolumeID(ByVal Drive As String) As Long
            Dim s As String = Environment.MachineName
            If File.Exists("/etc/machine-id") Then s = File.ReadAllText("/etc/machine-id").Trim
            If s.Length >= 8 AndAlso IsHex(s.Substring(0, 8)) Then Return Convert.ToInt64(s.Substring(0, 8), 16)
            Dim h As Long = 17
            For Each c As Char In s
                h = (h * 31 + AscW(c)) Mod 4294967291L
            Next
            Return h
        End Function

        Private Shared Function IsHex(ByVal s As String) As Boolean
            For Each c As Char In s.ToLower
                If Not "0123456789abcdef".Contains(c) Then Return False
            Next
            Return True
        End Function

        Private Function CounterFile() As String
            Dim d As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "trialcounter")
            Directory.CreateDirectory(d)
            Return Path.Combine(d, _AppId & ".cnt")
        End Function

        ' File lines: InstallDate, LastRunDate, StartedCount, DaysUsed, Expired.
        Private Sub CountStart()
            Dim f As String = CounterFile()
            Dim jetzt As Date = Now
            ErrCode = sevLockErrCode.ecNone
            If File.Exists(f) Then
                Dim l() As String = File.ReadAllLines(f)
                _InstallDate = Date.Parse(l(0), Globalization.CultureInfo.InvariantCulture)
                _LastRunDate = Date.Parse(l(1), Globalization.CultureInfo.InvariantCulture)
                _StartedCount = CInt(l(2))
                _DaysUsed = CInt(l(3))
                _Expired = CBool(l(4))
            Else
                _InstallDate = jetzt
                _LastRunDate = jetzt
                _StartedCount = 0
                _DaysUsed = 1
            End If
            If jetzt.Date < _LastRunDate.Date Or jetzt.Date < _InstallDate.Date Then
                ' The clock was set back behind a day already used.
                ErrCode = sevLockErrCode.ecTimeComp
            Else
                If jetzt.Date > _LastRunDate.Date Then _DaysUsed += 1
                _LastRunDate = jetzt
            End If
            _StartedCount += 1
            Save()
        End Sub

        Private Sub Save()
            If _AppId = "" Then Exit Sub
            Dim ic As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            File.WriteAllLines(CounterFile(), New String() {_InstallDate.ToString("o", ic), _LastRunDate.ToString("o", ic),
                                                            CStr(_StartedCount), CStr(_DaysUsed), CStr(_Expired)})
        End Sub

    End Class

End Namespace
