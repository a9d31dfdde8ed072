' Forwards financial-check requests from the UI: each public function packs its arguments into an
' Object array, in the order its parameters are declared. It hands that array, the caller's user
' context and a method-name string to the inherited Invoke, and returns the result as the
' function's declared type. The class holds no fields, so as far as this code goes the calls share
' no state and need no particular order. Several functions take DataSets the caller already holds
' and send them along with lookup keys, so the data being searched travels with each request.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Only thin wrappers live here; anything beyond packing arguments happens in the inherited Invoke.
''' </summary>
Public Class CmmZaimuCheckLogicGW
    Inherits Framework.UI.ServiceGateway.ServiceGatewayBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetZaiBasicInfo(ByVal userContext As Framework.Data.UserContextData, _
                                    ByVal ArgNaibuID As Integer) As DataSet

        ' The name string is a literal and is not derived from the function, so renaming this
        ' function leaves the request unchanged, while editing the string changes which operation
        ' is asked for. ArgNaibuID goes into the array boxed as an Integer.
        Return Invoke(userContext, "GetZaiBasicInfo", New Object() {ArgNaibuID})

    End Function

    Public Function GetZaiKJKamoku(ByVal userContext As Framework.Data.UserContextData, _
                                   ByVal ArgNaibuID As Integer) As DataSet

        Return Invoke(userContext, "GetZaiKJKamoku", New Object() {ArgNaibuID})

    End Function

    Public Function GetZaimuUseKmnNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                          ByVal ArgKomonsakiID As String, ByVal ArgZaiFromJigyoNendo As String, _
                                          ByVal ArgZaiToJigyoNendo As String) As String()

        ' The element order must match what the named operation expects. For example, arguments
        ' "A", "B" and "C" are sent as {"A", "B", "C"}, so swapping the From and To values here
        ' would swap them in the request with no error.
        Return Invoke(userContext, "GetZaimuUseKmnNaibuID", New Object() {ArgKomonsakiID, ArgZaiFromJigyoNendo, ArgZaiToJigyoNendo})

    End Function

    Public Function ChecKamokuTaikeiID(ByVal userContext As Framework.Data.UserContextData, _
                               ByVal ArgNaibuID As String, ByVal ArgKamokuTaikeiID As String, _
                               ByVal ArgKamokuTaikeiSubID As String) As Boolean

        ' ArgNaibuID is a String here but an Integer in GetZaiBasicInfo and GetZaiKJKamoku, so the
        ' boxed element type differs between these requests.
        Return Invoke(userContext, "ChecKamokuTaikeiID", New Object() {ArgNaibuID, ArgKamokuTaikeiID, ArgKamokuTaikeiSubID})

    End Function

    Public Function GetKanjoInfoByNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                          ByVal ArgKJDS As DataSet, _
                                          ByVal ArgNaibuID As String, _
                                          ByVal ArgKJNaibuID As String) As DataRow()

        ' The caller's DataSet comes first, followed by the lookup keys, and the matching rows
        ' come back as a DataRow array.
        Return Invoke(userContext, "GetKanjoInfoByNaibuID", New Object() {ArgKJDS, ArgNaibuID, ArgKJNaibuID})

    End Function

    Public Function GetHojoInfoByNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                         ByVal ArgHJDS As DataSet, _
                                         ByVal ArgNaibuID As String, _
                                         ByVal ArgKJNaibuID As String, _
                                         ByVal ArgHJNaibuID As String) As DataRow()

        ' All three keys are Strings, so passing ArgKJNaibuID and ArgHJNaibuID in the wrong order
        ' still compiles but sends the wrong keys.
        Return Invoke(userContext, "GetHojoInfoByNaibuID", New Object() {ArgHJDS, ArgNaibuID, ArgKJNaibuID, ArgHJNaibuID})

    End Function

    Public Function GetBumonInfoByNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                          ByVal ArgBMIFDS As DataSet, _
                                          ByVal ArgNaibuID As String, _
                                          ByVal ArgBMNaibuID As String) As DataRow()

        ' This has the same shape as GetKanjoInfoByNaibuID: the DataSet first, then the owner key,
        ' then the key of the row being looked up.
        Return Invoke(userContext, "GetBumonInfoByNaibuID", New Object() {ArgBMIFDS, ArgNaibuID, ArgBMNaibuID})

    End Function

    Public Function GetHojoInfoByCode(ByVal userContext As Framework.Data.UserContextData, _
                                         ByVal ArgHJDS As DataSet, _
                                         ByVal ArgNaibuID As String, _
                                         ByVal ArgKJNaibuID As String, _
                                         ByVal ArgHJCD As String) As DataRow()

        ' This matches GetHojoInfoByNaibuID, except that the last element is a code rather than an
        ' internal ID, so the two requests differ only in their name string and the meaning of
        ' that element.
        Return Invoke(userContext, "GetHojoInfoByCode", New Object() {ArgHJDS, ArgNaibuID, ArgKJNaibuID, ArgHJCD})

    End Function

    Public Function GetBumonInfoByCode(ByVal userContext As Framework.Data.UserContextData, _
                                          ByVal ArgBMIFDS As DataSet, _
                                          ByVal ArgNaibuID As String, _
                                          ByVal ArgBMCD As String) As DataRow()

        ' Takes a code in place of the internal ID used by GetBumonInfoByNaibuID, in the same
        ' array position.
        Return Invoke(userContext, "GetBumonInfoByCode", New Object() {ArgBMIFDS, ArgNaibuID, ArgBMCD})

    End Function

    Public Function GetZaiSwkDenpyo(ByVal userContext As Framework.Data.UserContextData, _
                                    ByVal ArgShoriKbn As Integer, _
                                    ByVal ArgNaibuID As String, _
                                    ByVal ArgZaiChkData As CmmZaimuCheckData) As DataSet

        ' The CmmZaimuCheckData instance is placed in the array as the same reference the caller
        ' passed, after the integer processing kind and the ID.
        Return Invoke(userContext, "GetZaiSwkDenpyo", New Object() {ArgShoriKbn, ArgNaibuID, ArgZaiChkData})

    End Function

    Public Function GetTxtDS(ByVal userContext As Framework.Data.UserContextData, _
                             ByVal ArgImportData As CmmImportInfoCollection) As DataSet()

        ' This is the only wrapper that returns an array of DataSets; the import collection is
        ' sent as its single argument.
        Return Invoke(userContext, "GetTxtDS", New Object() {ArgImportData})


    End Function

    Public Function GetSwkHojoCDByHojoNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                              ByVal ArgZaiChkData As CmmZaimuCheckData, _
                                              ByVal ArgSwkDS As DataSet, _
                                              ByVal ArgHJDS As DataSet, _
                                              ByVal ArgSwkNaibuID As String, _
                                              ByVal ArgHJNaibuID As String) As DataSet

        ' Sends five elements: the check data, the journal DataSet, the sub-account DataSet, then
        ' the two column keys, in that order.
        Return Invoke(userContext, "GetSwkHojoCDByHojoNaibuID", New Object() {ArgZaiChkData, ArgSwkDS, ArgHJDS, ArgSwkNaibuID, ArgHJNaibuID})

    End Function

    Public Function GetHojoNaibuIDByHojoCD(ByVal userContext As Framework.Data.UserContextData, _
                                           ByVal ArgHojoTBDS As DataSet, _
                                           ByVal ArgHJDS As DataSet, _
                                           ByVal ArgNaibuID As String) As DataSet
        ' This is the reverse direction of GetSwkHojoCDByHojoNaibuID and is called with two
        ' DataSets and one ID.
        Return Invoke(userContext, "GetHojoNaibuIDByHojoCD", New Object() {ArgHojoTBDS, ArgHJDS, ArgNaibuID})

    End Function

    Public Function GetSwkBmnCDByBmnNaibuID(ByVal userContext As Framework.Data.UserContextData, _
                                           ByVal ArgZaiChkData As CmmZaimuCheckData, _
                                           ByVal ArgSwkDS As DataSet, _
                                           ByVal ArgBMDS As DataSet, _
                                           ByVal ArgSwkNaibuID As String, _
                                           ByVal ArgBMNaibuID As String) As DataSet
        ' Mirrors GetSwkHojoCDByHojoNaibuID, with the department DataSet and key in place of the
        ' sub-account ones.
        Return Invoke(userContext, "GetSwkBmnCDByBmnNaibuID", New Object() {ArgZaiChkData, ArgSwkDS, ArgBMDS, ArgSwkNaibuID, ArgBMNaibuID})

    End Function

    Public Function GetBMNNaibuIDByBMNCD(ByVal userContext As Framework.Data.UserContextData, _
                                         ByVal ArgBumonTBDS As DataSet, _
                                         ByVal ArgBMDS As DataSet, _
                                         ByVal ArgNaibuID As String) As DataSet
        ' Mirrors GetHojoNaibuIDByHojoCD for departments: the table DataSet, the department
        ' DataSet, then the ID.
        Return Invoke(userContext, "GetBMNNaibuIDByBMNCD", New Object() {ArgBumonTBDS, ArgBMDS, ArgNaibuID})


    End Function

    Public Function ChkSwkKJExists(ByVal userContext As Framework.Data.UserContextData, _
                                   ByVal ArgZaiChkData As CmmZaimuCheckData, _
                                   ByVal ArgSwkDS As DataSet, ByVal ArgKJDS As DataSet, _
                                   ByVal ArgSwkNaibuID As String, _
                                   ByVal ArgKJNaibuID As String) As DataSet


        ' Returns a DataSet rather than a Boolean, so any existence result comes back as data and
        ' not as a flag.
        Return Invoke(userContext, "ChkSwkKJExists", New Object() {ArgZaiChkData, ArgSwkDS, ArgKJDS, ArgSwkNaibuID, ArgKJNaibuID})

    End Function

    Public Function ChkTsukiIncludeJigyoNendo(ByVal userContext As Framework.Data.UserContextData, _
                                              ByVal ArgShoriKbn As Integer, _
                                              ByVal ArgKikbn As Integer, _
                                              ByVal ArgChkMonth As String) As Boolean
        ' For example, ArgShoriKbn 1, ArgKikbn 2 and ArgChkMonth "04" are sent as {1, 2, "04"},
        ' and the reply is returned as a Boolean.
        Return Invoke(userContext, "ChkTsukiIncludeJigyoNendo", New Object() {ArgShoriKbn, ArgKikbn, ArgChkMonth})

    End Function

    Public Function ChkTsukiJigyoNendo(ByVal userContext As Framework.Data.UserContextData, _
                                       ByVal ArgKikbn As Integer, _
                                       ByVal ArgChkMonth As String) As Boolean
        ' This is the same request shape as ChkTsukiIncludeJigyoNendo without the leading
        ' processing kind, so it sends two elements instead of three.
        Return Invoke(userContext, "ChkTsukiJigyoNendo", New Object() {ArgKikbn, ArgChkMonth})

    End Function

    Public Function ChkKazeiKbnErr(ByVal userContext As Framework.Data.UserContextData) As DataSet

        ' An empty array is passed rather than Nothing, so the operation receives zero arguments
        ' and only the user context accompanies the name.
        Return Invoke(userContext, "ChkKazeiKbnErr", New Object() {})
    End Function

    Public Function ZandakaReCalc(ByVal userContext As Framework.Data.UserContextData, _
                                  ByVal ArgSwkStartTsuki As Integer) As DataSet

        ' The start month is sent as an Integer, unlike the String month used by the month checks
        ' above.
        Return Invoke(userContext, "ZandakaReCalc", New Object() {ArgSwkStartTsuki})

    End Function


End Class
