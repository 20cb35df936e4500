' Replacement for the bank's help-desk web service (MelleLio.WsHelpDesk), which can't be had here.
' It answers the site's calls from data kept in memory for the life of the site: the accounts and
' cheque leaves of the seed HelpDesk.xml, and the stop payment requests saved since the site started.
Namespace MelleLio.WsHelpDesk.Proxy

    Friend Module HelpDeskData
        Friend ReadOnly Data As DataSet = LoadSeed()
        Friend LastRequestId As Integer

        Private Function LoadSeed() As DataSet
            Dim ds As New DataSet
            Using seed = GetType(HelpDeskData).Assembly.GetManifestResourceStream("HelpDesk.xml")
                ds.ReadXml(seed)
            End Using
            Dim stops = ds.Tables.Add("StopPayment")
            For Each name In {"RequestId", "UserId", "OrgElementId", "AccountId", "RequestType", "RequestDate", "IssuedTo", "Amount",
                              "ChequeNumber", "ChequeBookNumber", "chequefromNo", "chequeToNo", "Remarks", "ChequeBookDetailId"}
                stops.Columns.Add(name)
            Next
            Return ds
        End Function

        ' The rows of a table that match, copied into a DataSet of their own, as the service sends them.
        Friend Function Find(tableName As String, match As Func(Of DataRow, Boolean)) As DataSet
            Dim result As New DataSet
            SyncLock Data
                Dim table = Data.Tables(tableName)
                result.Tables.Add(table.Clone())
                For Each row As DataRow In table.Rows
                    If match(row) Then result.Tables(0).ImportRow(row)
                Next
            End SyncLock
            Return result
        End Function
    End Module

    Public Class AuthenticationClient
        ' The user's accounts, in the table "Account".
        Public Function GetHdAccountsAndMenus(userId As Integer, parentLoginId As Integer) As DataSet
            Return Find("Account", Function(r) CInt(r("UserId")) = userId)
        End Function

        Public Sub Close()
        End Sub
    End Class

    Public Class ClientClient
        Public Function GetAccountDetails(orgElementId As Integer, accountId As Integer) As DataSet
            Return Find("Account", Function(r) CInt(r("OrgElementId")) = orgElementId AndAlso CInt(r("AccountId")) = accountId)
        End Function

        Public Sub Close()
        End Sub
    End Class

    Public Class RequestClient
        Public Sub Close()
        End Sub

        ' One row whose "value" is 1 where the account has a cheque book, else 0.
        Public Function CheckChequeBookExistorNot(accountId As Integer, orgElementId As Integer) As DataSet
            Dim result As New DataSet
            result.Tables.Add().Columns.Add("value", GetType(Integer))
            result.Tables(0).Rows.Add(If(GetRangeCheckbook_IBL(accountId, orgElementId).Tables(0).Rows.Count > 0, 1, 0))
            Return result
        End Function

        Public Function GetRangeCheckbook_IBL(accountId As Integer, orgElementId As Integer) As DataSet
            Return Find("ChequeLeaf", Function(r) CInt(r("AccountId")) = accountId)
        End Function

        ' The saved stop of one cheque leaf, with its Remarks.
        Public Function GetCheckDetailID(chequeBookDetailId As Integer) As DataSet
            Return Find("StopPayment", Function(r) r("ChequeBookDetailId").ToString() = chequeBookDetailId.ToString())
        End Function

        ' Saves a stop of one cheque (type 1), of ticked leaves (type 2: the lists are $-joined, one entry
        ' a leaf) or of a whole cheque book (type 3). Returns the new Request ID, or 0 where it was asked already.
        Public Function SaveStopPaymentRequest_IBL(userId As Integer, orgElementId As Integer, accountId As Integer,
                chequeNumber As String, requestDate As Date, issuedTo As String, amount As Double, remarks As String,
                chequeBookNumber As String, requestType As Integer, chequeBookNumbers As String, fromNumbers As String,
                toNumbers As String, leafRemarks As String, leafNumbers As String, chequeBookDetailIds As String,
                stopType As Integer) As Integer
            Dim stops = Data.Tables("StopPayment")
            Dim rows As New List(Of Object())
            SyncLock Data
                If requestType = 2 Then
                    Dim books = chequeBookNumbers.Split("$"c), froms = fromNumbers.Split("$"c), tos = toNumbers.Split("$"c)
                    Dim notes = leafRemarks.Split("$"c), leaves = leafNumbers.Split("$"c), ids = chequeBookDetailIds.Split("$"c)
                    For i = 0 To ids.Length - 2
                        If GetCheckDetailID(ids(i)).Tables(0).Rows.Count > 0 Then Return 0
                        rows.Add({leaves(i), books(i), froms(i), tos(i), notes(i), ids(i)})
                    Next
                Else
                    For Each row As DataRow In stops.Rows
                        If CInt(row("AccountId")) = accountId AndAlso CInt(row("RequestType")) = requestType AndAlso
                           If(requestType = 1, row("ChequeNumber") = chequeNumber, row("ChequeBookNumber") = chequeBookNumber) Then Return 0
                    Next
                    rows.Add({chequeNumber, chequeBookNumber, DBNull.Value, DBNull.Value, remarks, DBNull.Value})
                End If
                LastRequestId += 1
                For Each leaf In rows
                    stops.Rows.Add(New Object() {LastRequestId, userId, orgElementId, accountId, requestType, requestDate, issuedTo, amount}.Concat(leaf).ToArray())
                Next
                Return LastRequestId
            End SyncLock
        End Function
    End Class

End Namespace
