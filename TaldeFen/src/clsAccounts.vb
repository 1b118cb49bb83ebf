' Keeps the account list in a 1-based VB Collection keyed by the account ID as a string, and loads
' and saves it as Accounts.xml under a data folder. The constructor also creates the shared POP3
' and SMTP server lists that clsAccount reads, and LoadAccounts and SaveAccounts handle those
' lists together with the accounts. Lookups that find nothing return a fresh placeholder account
' with ID -1 rather than Nothing, so callers test the ID. The "active" methods walk the collection
' in order and skip accounts whose CheckAcc is False.
Imports System.IO
Imports SJVars.clsShared

Public Class clsAccounts
    Implements System.Collections.IEnumerable
    Private colAccounts As New Collection
    Private AccountsFile As String
    Private Const NOT_FOUND As Integer = -1

    Public Sub New(ByVal DataPath As String)
        cPOP3Servers = New clsServers(Path.Combine(DataPath, "POP3.xml"))
        cSMTPServers = New clsServers(Path.Combine(DataPath, "SMTP.xml"))
        AccountsFile = Path.Combine(DataPath, "Accounts.xml")
    End Sub

    Public Function FirstActiveID() As Integer
        ' Gives -1 when no account has CheckAcc set, because ActiveAccount then returns the
        ' placeholder.
        FirstActiveID = Me.FirstActiveAccount.ID
    End Function

    Public Function NextActiveID(ByRef StartID As Integer) As Integer
        NextActiveID = Me.NextActiveAccount(StartID).ID
    End Function

    Public Function FirstAccount() As clsAccount
        If colAccounts.Count > 0 Then
            FirstAccount = CType(colAccounts.Item(1), clsAccount)
        Else
            FirstAccount = Me.BlankAccount
        End If
    End Function

    Public Function FirstActiveAccount() As clsAccount

        FirstActiveAccount = ActiveAccount(1)

    End Function

    '#### This will return the first account following the specified one.
    Public Function NextAccount(ByVal CurrentID As Integer) As clsAccount
        Dim T As Integer
        Dim tQ As clsAccount = BlankAccount

        ' Zero or a negative ID restarts at the first account. The loop below returns the
        ' placeholder when CurrentID is the last account or is not found.
        If CurrentID <= 0 Then
            If colAccounts.Count > 0 Then tQ = CType(colAccounts.Item(1), clsAccount)
            NextAccount = tQ
            Exit Function
        End If

        For T = 1 To colAccounts.Count
            If colAccounts.Item(T).id = CurrentID Then
                If T >= colAccounts.Count Then Exit For
                tQ = CType(colAccounts.Item(T + 1), clsAccount)
                Exit For
            End If
        Next
        Return tQ
    End Function

    Public Function NextActiveAccount(ByVal CurrentID As Integer) As clsAccount
        ' IndexFromID has no declared type and so returns Object, which is why the cast is needed.
        ' An unknown ID gives -1; -1 + 1 = 0 is raised to 1 by ActiveAccount, so the search
        ' restarts at the first active account.
        Dim I As Integer = CType(Me.IndexFromID(CurrentID), Integer)
        Return Me.ActiveAccount(I + 1)
    End Function

    Public Function IndexFromID(ByVal CurrentID As Integer)
        IndexFromID = -1
        Dim tQ As clsAccount
        Dim T As Integer

        For T = 1 To colAccounts.Count
            tQ = CType(colAccounts.Item(T), clsAccount)
            If tQ.ID = CurrentID Then
                IndexFromID = T
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the first account at or after StartingIndex whose CheckAcc is True. Example:
    ''' positions 1 to 3 with CheckAcc False, True, True give position 2 from index 1 and position 3
    ''' from index 3. Index 4 is past Count, so the placeholder comes back.
    ''' </summary>
    Private Function ActiveAccount(ByVal StartingIndex As Integer) As clsAccount
        Dim S As Integer
        Dim tQ As clsAccount
        Dim BA As clsAccount

        BA = Me.BlankAccount

        If StartingIndex <= 0 Then StartingIndex = 1

        If StartingIndex <= colAccounts.Count Then
            For S = StartingIndex To colAccounts.Count
                tQ = CType(colAccounts.Item(S), clsAccount)
                If tQ.CheckAcc Then
                    BA = tQ
                    Exit For
                End If
            Next
        End If

        Return BA
    End Function

    Public ReadOnly Property CurrentAccountsFile() As String
        Get
            Return AccountsFile
        End Get
    End Property

    Public Sub Clear()
        colAccounts.Clear()
    End Sub

    Public Function Contains(ByVal ID As String) As Boolean
        Return colAccounts.Contains(ID)
    End Function

    Public Function LoadAccounts() As Boolean
        LoadAccounts = False
        Dim T As Integer
        ' The servers load first so that the accounts added below can resolve their POPID and
        ' SMTPID.
        cPOP3Servers.LoadServers()
        cSMTPServers.LoadServers()

        Try
            Me.Clear()

            Dim Data As String = ""
            Dim Items(1) As String

            Dim A As clsAccount

            cFile.LoadTextFile(Me.AccountsFile, Data, False)
            cHtml.ExtractXMLArray(Data, "<Accounts>", "</Accounts>", "</Account>", Items)
            For T = 0 To UBound(Items)
                ' The array holds fragments split on </Account>; only those containing an opening
                ' <Account> tag (matched case-insensitively) become accounts, so a leftover
                ' fragment is skipped.
                If InStr(1, Items(T), "<Account>", CompareMethod.Text) > 0 Then
                    A = New clsAccount
                    A.CreateFromXML(Items(T))
                    ' The first failure stops the load and leaves the accounts added so far in the
                    ' collection.
                    If Not AddReplace(A) Then
                        LoadAccounts = False
                        cLog.AddAction("Unable to add Account " & A.Title & " to project.", "", "")
                        Exit Function
                    End If
                End If
            Next
            Items = Nothing
            LoadAccounts = True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Function SaveAccounts() As Boolean
        SaveAccounts = False

        Try
            Dim sXML As New System.Text.StringBuilder
            Dim tQ As clsAccount

            sXML.AppendLine("<Accounts>")
            ' Accounts are written in collection order, so changes made by MoveToTop and
            ' MoveToBottom are kept in the file.
            For Each tQ In colAccounts
                sXML.AppendLine(tQ.DataAsXML)
            Next
            sXML.AppendLine("</Accounts>")
            cFile.WriteTextFile(Me.AccountsFile, sXML.ToString, False)

            cPOP3Servers.SaveServers()
            cSMTPServers.SaveServers()

            SaveAccounts = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' The default property lets callers write Accounts(5); a missing key gives a new placeholder
    ''' each time rather than an error.
    ''' </summary>
    Default Public ReadOnly Property Account(ByVal ID As Integer) As clsAccount
        Get
            Dim tQ As clsAccount
            Dim Key As String = CStr(ID)

            If colAccounts.Contains(Key) Then
                tQ = CType(colAccounts.Item(Key), clsAccount)
            Else
                tQ = Me.BlankAccount
            End If
            Return tQ
        End Get
    End Property


    Public Function AddReplace(ByRef cAccount As clsAccount) As Boolean

        Dim Key As String

        AddReplace = False
        Try
            ' An ID of 0 or below counts as unassigned and is replaced in place. Because the
            ' parameter is ByRef, the caller's object shows the new ID.
            If cAccount.ID <= 0 Then
                Dim lID As Integer = GenID()
                cAccount.ID = lID
            End If

            Key = CStr(cAccount.ID)

            ' Removing and re-adding a key moves a replaced account to the end of the order.
            If colAccounts.Contains(Key) Then
                colAccounts.Remove(Key)
            End If
            colAccounts.Add(cAccount, Key)
            AddReplace = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    Public Sub Delete(ByVal ID As Integer)
        Dim Key As String = CStr(ID)

        If colAccounts.Contains(Key) Then
            colAccounts.Remove(Key)
        End If
    End Sub

    Public Function AccountByTitle(ByVal Title As String) As clsAccount
        Dim A As clsAccount
        Dim Found As Boolean = False

        ' A title is compared case-insensitively. A miss returns a new blank account with ID -1
        ' and an empty Title, unlike the "Unknown Account" placeholder.
        AccountByTitle = New clsAccount

        For Each A In colAccounts
            If A.Title.ToLower = Title.ToLower Then
                AccountByTitle = A
                Found = True
                Exit For
            End If
        Next

        If Not Found Then
            AccountByTitle.ID = -1
        End If

    End Function

    Private Function GenID() As Integer
        Dim lID As Integer
        Dim sID As String
        Dim rnd As Random

        rnd = New Random

        Do
            ' Random.Next excludes its upper bound, so generated IDs fall between 1 and 98; the
            ' loop redraws until the string key is unused.
            lID = rnd.Next(1, 99)
            sID = CStr(lID)
        Loop Until Not colAccounts.Contains(sID)

        GenID = lID
    End Function

    ''' <summary>
    ''' For Each over clsAccounts yields clsAccount objects in the current collection order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim colEnum As System.Collections.IEnumerator
        colEnum = colAccounts.GetEnumerator
        Return colEnum
    End Function

    Private ReadOnly Property BlankAccount() As clsAccount
        Get
            BlankAccount = New clsAccount
            BlankAccount.ID = -1
            BlankAccount.Title = "Unknown Account"
        End Get
    End Property

    'Moves specified item to top of collection, i.e. first in list
    Public Sub MoveToTop(ByVal ID As String)

        If colAccounts.Count <= 1 Then Exit Sub

        Dim pItem As clsAccount = Me.Account(CType(ID, Integer))
        If pItem Is Nothing Then Exit Sub
        'move to top
        colAccounts.Remove(ID)
        ' The third argument of Collection.Add is the Before position, so the account goes in
        ' ahead of position 1.
        colAccounts.Add(pItem, ID, 1)

    End Sub

    'Moves specified item to bottom of collection, i.e. last in list
    Public Sub MoveToBottom(ByVal ID As String)

        If colAccounts.Count <= 1 Then Exit Sub

        Dim pItem As clsAccount = Me.Account(CType(ID, Integer))
        If pItem Is Nothing Then Exit Sub

        colAccounts.Remove(ID)
        ' Adding without a position appends, placing the account last.
        colAccounts.Add(pItem, ID)

    End Sub

End Class
