' Reads one named value from a registry key under a chosen hive and returns it as text, reporting
' failure or absence through the optional by-reference ErrInfo string instead of throwing.
Imports Microsoft.Win32
Public Class ProgramFileDir
  
    
    Function RegValue( _
      ByVal Hive As RegistryHive, _
      ByVal Key As String, _
      ByVal ValueName As String, _
  Optional ByRef ErrInfo As String = "" _
    ) As String
        Dim regkey As RegistryKey  'objeto chave de registro
        Dim searchkey As RegistryKey
        Dim returnvalue As String

        'informa o valor do Hive usado na configuração
        Select Case Hive
            ' A hive outside these cases leaves regkey as Nothing, so OpenSubKey below throws and
            ' the Catch puts that message in ErrInfo.
            Case RegistryHive.ClassesRoot
                regkey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                regkey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                regkey = Registry.CurrentUser
            Case RegistryHive.DynData
                regkey = Registry.DynData
            Case RegistryHive.LocalMachine
                regkey = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                regkey = Registry.PerformanceData
            Case RegistryHive.Users
                regkey = Registry.Users
        End Select
        Try
            ' abre a chave requerida            
            searchkey = regkey.OpenSubKey(Key)
            
            ' chave encontrada, vamos procurar pelo proximo valor
            If Not (searchkey Is Nothing) Then
                ' GetValue returns an Object that is converted implicitly to String; a missing key
                ' skips this and leaves returnvalue as Nothing.
                returnvalue = searchkey.GetValue(ValueName)
            End If
        Catch except As Exception
            ErrInfo = except.Message
        Finally
            ' VB compares Nothing as equal to "", so a missing key, a missing value or an empty
            ' value all set the not-found message unless an exception already filled ErrInfo.
            If (ErrInfo = "" And returnvalue = "") Then
                ErrInfo = "Nenhum valor encontrado"
            End If
            If Not (searchkey Is Nothing) Then searchkey.Close()
        End Try
        Return returnvalue

        End Function
End Class
