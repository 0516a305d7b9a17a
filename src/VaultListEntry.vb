''' <summary>
''' Holds one share's connection settings and converts them to and from column-shaped arrays.
''' InitFromVariant reads column 0, rows 0 to 7, in this order: share name, URL, transfer address,
''' transfer component, user name, password, vault name and type. An empty password becomes "", and
''' any other password is passed through PlainTextPassword. An empty type keeps the Meridian
''' default. GetData and GetDataNew emit parallel name and value arrays in that order, passing the
''' password through EncodedPassword. GetDataNew also adds IsHub, always False, before Type.
''' </summary>
Public Class VaultListEntry

  Public ShareName As String
  Public url As String
  Public VaultName As String
  Public TransferAddress As String
  Public TransferComponent As String
  Public UserName As String
  Public UserPassword As String
  Private IsHubValueFalse As Boolean = False
  Public shareType As tableGCFShares.GcfShareType = tableGCFShares.GcfShareType.Meridian

  Public Sub InitFromVariant(ByVal v As Object(,))

    ShareName = v(0, 0).ToString()
    url = v(1, 0).ToString()
    TransferAddress = IIf(String.IsNullOrEmpty(v(2, 0).ToString()), "", v(2, 0))
    TransferComponent = IIf(String.IsNullOrEmpty(v(3, 0).ToString()), "", v(3, 0))
    UserName = IIf(String.IsNullOrEmpty(v(4, 0).ToString()), "", v(4, 0))

    If String.IsNullOrEmpty(v(5, 0).ToString()) Then
      UserPassword = ""
    Else
      UserPassword = PlainTextPassword(v(5, 0).ToString())
    End If

    VaultName = v(6, 0).ToString()

    If Not v(7, 0).ToString().Length.Equals(0) Then
      shareType = CType(v(7, 0), tableGCFShares.GcfShareType)
    End If

  End Sub

  Public Sub GetData(ByRef Names As Object, ByRef Values As Object)

    Names = New String() {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "Type"}
    Values = New Object() {ShareName, url, TransferAddress, TransferComponent, UserName, EncodedPassword(UserPassword), VaultName, shareType}
  End Sub

  Public Sub GetDataNew(ByRef Names As Object, ByRef Values As Object)

    Names = New String() {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "IsHub", "Type"}
    Values = New Object() {ShareName, url, TransferAddress, TransferComponent, UserName, EncodedPassword(UserPassword), VaultName, IsHubValueFalse, shareType}
  End Sub

End Class
