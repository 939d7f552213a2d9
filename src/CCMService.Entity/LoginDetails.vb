Imports CCMService.DAL
Imports CCMService.Common

Public Class DemoData

    Public name As String
    Public age As Integer

End Class

Public Class LoginDetails

#Region "Public Variable(s)"

    Public Property UserId As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property DataString As String = String.Empty

#End Region

#Region "Public Method(s)"

    Public Sub New()

    End Sub

    Public Sub New(ByVal UserId As String, ByVal Password As String)
        Me.New()
        Me.UserId = UserId
        Me.Password = Password
    End Sub

    ''' <summary>
    ''' Returns the module-level Connection that every instance shares, so it reflects whichever
    ''' instance last ran CCMConnect, and it is Nothing until one has.
    ''' </summary>
    Public ReadOnly Property LoginConnection As CCMConnection
        Get
            Return Connection
        End Get
    End Property

    Private Sub CreateConnInstance()
        ' Disposes the previous shared connection before replacing it, so repeated CCMConnect
        ' calls do not leave old connections open.
        If Connection IsNot Nothing Then Connection.Dispose()
        Connection = New CCMConnection()
    End Sub

    ''' <summary>
    ''' Fills poLogin.DataString from the "DataSource" app setting, opens a fresh shared connection
    ''' using poLogin's credentials (not Me's), and sets pcErrorMessage to "99" on success or to the
    ''' connection's message on failure.
    ''' </summary>
    Public Function CCMConnect(ByRef poLogin As LoginDetails, ByRef pcErrorMessage As String) As Boolean
        poLogin.DataString = Utility.GetAppSetting("DataSource")
        CreateConnInstance()
        Dim blnCCMRes As Boolean = Connection.LD_Connect(poLogin.UserId, poLogin.Password, poLogin.DataString)
        pcErrorMessage = IIf(blnCCMRes, "99", Connection.gcMessage)
        Return blnCCMRes
    End Function

    ''' <summary>
    ''' Works only after CCMConnect has set Connection.
    ''' </summary>
    Public Function CCMDisConnect() As Boolean
        Return Connection.LD_Disconnect
    End Function

    ''' <summary>
    ''' Determines whether [is mo connected].
    ''' </summary>
    ''' <returns>
    '''   <c>true</c> if [is mo connected] [the specified po login]; otherwise, <c>false</c>.
    ''' </returns>
    Public Function DPConnect(ByRef poLogin As LoginDetails, ByRef pcErrorMessage As String) As Boolean

        ' Tests the credentials on a throwaway connection that End Using disposes, leaving the
        ' shared Connection untouched; it uses whatever DataString poLogin already holds.
        Using DPConnObj As New CCMConnection()
            Dim blnDPRes As Boolean = DPConnObj.LD_Connect(poLogin.UserId, poLogin.Password, poLogin.DataString)
            pcErrorMessage = IIf(blnDPRes, "99", DPConnObj.gcMessage)
            DPConnObj.LD_Disconnect()
            Return blnDPRes
        End Using

    End Function

#End Region

End Class
