' Recomputes cash-book running balances in memory, writes dataset changes back through shared data
' adapters, and handles the search and help menus. The balance routines walk the first table of
' dSetLivro, reading columns 3, 4 and 5 as entry, exit and balance and column 1 as the row date.
' They stop at the first row dated on or after both diaSelGridLivro and a book start date. The
' Update routines rebuild the commands of objAdaptador or objAdaptadorF before each Update call,
' because both adapters are shared. LocalizarES keeps its last hit in three fields, so a repeated
' search steps forward day by day.
Option Compare Text

Imports GarvaTix.ModuloLivro
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.OleDb

Partial Public Class frmMainFlow
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Recomputes balances from row 0 onward with a running sum that starts at zero, and changes
  ''' dSetLivro only in memory; nothing here writes to the database.
  ''' </summary>
  Public Sub OLDUpdateTodosSaldos()
    Dim vRetorno As Array
    ' GetDiaMovimentoInicialFinal must return at least six values: indexes 0 to 2 are the active
    ' day, month and year, and indexes 3 to 5 are the book's initial day, month and year.
    vRetorno = GetDiaMovimentoInicialFinal()
    '-----Leitura da Data atual Selecionada(DiaMovimentoAtivo) no sistema. 
    '...Sera usada como referencia para corrigir Saldos em todo o Livro.
    Dim DiaMovimentoAtivo As Integer
    DiaMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(0))
    Dim mesMovimentoAtivo As Integer
    mesMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(1))
    Dim anoMovimentoAtivo As Integer
    anoMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(2))
    Dim dataAtivaMovimento As String
    dataAtivaMovimento = DiaMovimentoAtivo & "/" & mesMovimentoAtivo & "/" & anoMovimentoAtivo

    Dim vDiaLivroInicial, vMesLivroInicial, vanoLivroInicial As Integer
    vDiaLivroInicial = Convert.ToInt32(vRetorno.GetValue(3))
    vMesLivroInicial = Convert.ToInt32(vRetorno.GetValue(4))
    vanoLivroInicial = Convert.ToInt32(vRetorno.GetValue(5))
    Dim DiaMovimentoInicial As String
    DiaMovimentoInicial = vDiaLivroInicial & "/" & vMesLivroInicial & "/" & vanoLivroInicial

    Dim mydataAtivaMovimento As DateTime
    If (DiaMovimentoAtivo = 0) Or (mesMovimentoAtivo = 0) Or (anoMovimentoAtivo = 0) Then
      mydataAtivaMovimento = Now
    Else
      ' New Date throws ArgumentOutOfRangeException for parts that are non-zero but impossible,
      ' such as month 13 or day 31 in a 30-day month, and nothing here catches it.
      mydataAtivaMovimento = New Date(anoMovimentoAtivo, mesMovimentoAtivo, DiaMovimentoAtivo)
    End If
    Dim mydataDiaInicial As DateTime
    If (vDiaLivroInicial = 0) Or (vMesLivroInicial = 0) Or (vanoLivroInicial = 0) Then
      mydataDiaInicial = Now
    Else
      mydataDiaInicial = New Date(vanoLivroInicial, vMesLivroInicial, vDiaLivroInicial)

    End If


    Dim TotalLinhas As Integer
    ' With zero rows the loop below does not run and nothing changes.
    TotalLinhas = dSetLivro.Tables(0).Rows.Count()

    '----Varre a tabela inicial atualizando os saldos
    Dim Saldo As Decimal
    Dim mLinha As Integer
    ' Decimal locals start at 0, so dblSALDOANT gives row 0 an opening balance of zero.
    Dim dblENTRADA, dblSAIDA, dblSALDOANT, dblSaldo As Decimal
    For mLinha = 0 To TotalLinhas - 1
      ' A DBNull or Nothing cell counts as 0, so an empty entry, exit or stored balance never
      ' halts the sum; the same two-step test is repeated for columns 4 and 5.
      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(3)) Then
        dblENTRADA = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(3) Is Nothing Then
          dblENTRADA = 0
        Else
          dblENTRADA = Convert.ToDecimal(dSetLivro.Tables(0).Rows(mLinha).Item(3))
        End If
      End If

      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(4)) Then
        dblSAIDA = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(4) Is Nothing Then
          dblSAIDA = 0
        Else
          dblSAIDA = Convert.ToDecimal(dSetLivro.Tables(0).Rows(mLinha).Item(4))
        End If
      End If

      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(5)) Then
        dblSaldo = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(5) Is Nothing Then
          dblSaldo = 0
        Else
          dblSaldo = Convert.ToDecimal(dSetLivro.Tables(0).Rows(mLinha).Item(5))
        End If
      End If


      ' Worked example: a previous balance of 100, entry 50 and exit 30 give 120. The row is
      ' written only when its stored balance differs, so rows that already match are left as they
      ' are.
      Saldo = dblSALDOANT + dblENTRADA - dblSAIDA
      If Saldo = dblSaldo Then
      Else
        dSetLivro.Tables(0).Rows(mLinha).Item(5) = Saldo
      End If

      Dim myDia1 As DateTime
      myDia1 = Convert.ToDateTime(dSetLivro.Tables(0).Rows(mLinha).Item(1))
      ' When any part of the active date is zero, the initial date is replaced by diaSelGridLivro,
      ' so the stop test below depends on the selected grid day alone.
      If (DiaMovimentoAtivo = 0) Or (mesMovimentoAtivo = 0) Or (anoMovimentoAtivo = 0) Then
        mydataDiaInicial = diaSelGridLivro
      End If
      ' Stop rule: after a row dated on or after both diaSelGridLivro and mydataDiaInicial is
      ' recalculated, the whole Sub ends. With the grid day on the 10th and the initial day on the
      ' 1st, a row on the 9th continues, and a row on the 10th is the last one updated.
      If System.DateTime.Compare(myDia1, diaSelGridLivro) >= 0 Then
        If System.DateTime.Compare(myDia1, mydataDiaInicial) >= 0 Then
          Exit Sub
        End If
      End If

      ' The freshly computed balance, not the stored one, feeds the next row, so one wrong stored
      ' balance is corrected along with every following row up to the stop.
      dblSALDOANT = Saldo
    Next
  End Sub

  ''' <summary>
  ''' Recalculates from the row of the active date using Double arithmetic and seeds the sum from
  ''' the row above. It then refills dSetLivro from the Livro table and calls
  ''' GetDiaMovimentoInicialFinal again; the recalculated values are not sent to the database here.
  ''' </summary>
  Public Sub UpdateTodosSaldosOLDOLD()
    Dim vRetorno As Array
    vRetorno = GetDiaMovimentoInicialFinal()
    Dim DiaMovimentoAtivo As Integer
    DiaMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(0))
    Dim mesMovimentoAtivo As Integer
    mesMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(1))
    Dim anoMovimentoAtivo As Integer
    anoMovimentoAtivo = Convert.ToInt32(vRetorno.GetValue(2))
    Dim dataAtivaMovimento As String
    dataAtivaMovimento = DiaMovimentoAtivo & "/" & mesMovimentoAtivo & "/" & anoMovimentoAtivo

    Dim vDiaLivroInicial, vMesLivroInicial, vanoLivroInicial As Integer
    vDiaLivroInicial = Convert.ToInt32(vRetorno.GetValue(3))
    vMesLivroInicial = Convert.ToInt32(vRetorno.GetValue(4))
    vanoLivroInicial = Convert.ToInt32(vRetorno.GetValue(5))
    Dim DiaMovimentoInicial As String
    DiaMovimentoInicial = vDiaLivroInicial & "/" & vMesLivroInicial & "/" & vanoLivroInicial

    Dim mydataAtivaMovimento As DateTime
    ' A zero in any part means there is no date, and Now is used instead, as in OLDUpdateTodosSaldos.
    If (DiaMovimentoAtivo = 0) Or (mesMovimentoAtivo = 0) Or (anoMovimentoAtivo = 0) Then
      mydataAtivaMovimento = Now
    Else
      mydataAtivaMovimento = New Date(anoMovimentoAtivo, mesMovimentoAtivo, DiaMovimentoAtivo)
    End If
    Dim mydataDiaInicial As DateTime
    If (vDiaLivroInicial = 0) Or (vMesLivroInicial = 0) Or (vanoLivroInicial = 0) Then
      mydataDiaInicial = Now
    Else
      mydataDiaInicial = New Date(vanoLivroInicial, vMesLivroInicial, vDiaLivroInicial)
    End If

    Dim TotalLinhas As Integer
    TotalLinhas = dSetLivro.Tables(0).Rows.Count()

    '----Procura a linha do dia ativo
    Dim mLinhaInicial As Integer
    Dim myDia As DateTime
    ' The first test in the loop ignores the row, so when diaSelGridLivro is before the active
    ' date the search stops at row 0. If no row date equals the active date, the For leaves
    ' mLinhaInicial at TotalLinhas and the recalculation loop runs zero times.
    For mLinhaInicial = 0 To TotalLinhas - 1
      myDia = Convert.ToDateTime(dSetLivro.Tables(0).Rows(mLinhaInicial).Item(1))
      If System.DateTime.Compare(diaSelGridLivro, mydataAtivaMovimento) < 0 Then
        Exit For
      End If
      ' DateTime.Compare needs an exact match including the time, so a row date that carries a
      ' time of day never matches a midnight active date.
      If System.DateTime.Compare(mydataAtivaMovimento, myDia) = 0 Then
        Exit For
      End If
    Next

    '----Varre a tabela a partir dessa linha atualizando os saldos
    Dim Saldo As Double
    Dim mLinha As Integer
    Dim dblENTRADA, dblSAIDA, dblSALDOANT, dblSaldo As Double
    Dim myDia1 As DateTime
    ' The running sum starts from the balance of the row before the first one recalculated.
    dblSALDOANT = 0
    ' AndAlso keeps Rows(mLinhaInicial - 1) from being read when the start is row 0; a DBNull
    ' balance in the row above also leaves the seed at 0.
    If mLinhaInicial > 0 AndAlso Not DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinhaInicial - 1).Item(5)) Then
      dblSALDOANT = Convert.ToDouble(dSetLivro.Tables(0).Rows(mLinhaInicial - 1).Item(5))
    End If
    For mLinha = mLinhaInicial To TotalLinhas - 1
      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(3)) Then
        dblENTRADA = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(3) Is Nothing Then
          dblENTRADA = 0
        Else
          dblENTRADA = Convert.ToDouble(dSetLivro.Tables(0).Rows(mLinha).Item(3))
        End If
      End If

      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(4)) Then
        dblSAIDA = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(4) Is Nothing Then
          dblSAIDA = 0
        Else
          dblSAIDA = Convert.ToDouble(dSetLivro.Tables(0).Rows(mLinha).Item(4))
        End If
      End If

      If DBNull.Value.Equals(dSetLivro.Tables(0).Rows(mLinha).Item(5)) Then
        dblSaldo = 0
      Else
        If dSetLivro.Tables(0).Rows(mLinha).Item(5) Is Nothing Then
          dblSaldo = 0
        Else
          dblSaldo = Convert.ToDouble(dSetLivro.Tables(0).Rows(mLinha).Item(5))
        End If
      End If

      ' Worked example: a seed of 200 from the row above, entry 0 and exit 50 give 150.
      Saldo = dblSALDOANT + dblENTRADA - dblSAIDA
      If Saldo = dblSaldo Then
      Else
        dSetLivro.Tables(0).Rows(mLinha).Item(5) = Saldo
      End If

      myDia1 = Convert.ToDateTime(dSetLivro.Tables(0).Rows(mLinha).Item(1))
      ' Same stop rule as in OLDUpdateTodosSaldos, but Exit For is used so the reload below still
      ' runs.
      If System.DateTime.Compare(myDia1, diaSelGridLivro) >= 0 Then
        If System.DateTime.Compare(myDia1, mydataDiaInicial) >= 0 Then
          Exit For
        End If
      End If

      dblSALDOANT = Saldo
    Next


    'Update Livro
    Try
      ' Fill adds the Livro rows, ordered by Dia, to the dSetLivro table named livro and creates
      ' that table when it is absent. On failure the message is shown, and the Finally still
      ' closes myConexao.
      myConexao.Open()
      Dim strSelect As String = String.Empty
      strSelect = "SELECT * FROM Livro ORDER BY Dia"
      Dim myCmdS As New OleDb.OleDbCommand(strSelect, myConexao)
      objAdaptador.SelectCommand = myCmdS
      objAdaptador.Fill(dSetLivro, "livro")

    Catch ex As Exception
      MsgBox("Banco de dados com problemas." & vbCrLf & "O sistema retornou-UpdateTodosSaldos-:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
    Finally
      myConexao.Close()
    End Try

    ' The returned array is discarded here.
    GetDiaMovimentoInicialFinal()
  End Sub

  ''' <summary>
  ''' Writes the edited rows of dSetLivroAnterior to the previous year's book table, whose name is
  ''' derived from strLivroVersao.
  ''' </summary>
  Private Sub UpdateLivro_com_dSetLivroAnterior()
    Dim strAno As String
    strAno = strLivroVersao
    ' Characters 5 to 8 must be digits: with a five-character prefix followed by 1999, the year
    ' becomes 1998 and the table name Livro1998. A shorter string makes Substring throw, and
    ' non-digits make Integer.Parse throw.
    strAno = strAno.Substring(5, 4)
    Dim intAnoAnterior As Integer
    intAnoAnterior = Integer.Parse(strAno)
    intAnoAnterior = intAnoAnterior - 1
    Dim strLivroAnterior As String
    strLivroAnterior = "Livro" & Convert.ToString(intAnoAnterior)
    Dim strSQL As String
    strSQL = "UPDATE " & strLivroAnterior
    strSQL += " SET dia=parDia, historico=parHistorico, entrada=parEntrada, Saida=parSaida, "
    strSQL += "Saldo=parSaldo WHERE IdLivro = parIdLivro"
    ' OleDb binds parameters by position, not by name, so the Add calls must keep the order in
    ' which parDia, parHistorico, parEntrada, parSaida, parSaldo and parIdLivro appear in the SQL.
    objAdaptador.UpdateCommand = New OleDb.OleDbCommand(strSQL, myConexao)
    Dim myParDia As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parDia", OleDb.OleDbType.Date)
    myParDia.SourceColumn = "Dia"
    ' This Add overload sets the type, a size of 25 and the source column historico in one call.
    objAdaptador.UpdateCommand.Parameters.Add("parHistorico", OleDb.OleDbType.Char, 25, "historico")
    Dim myParEntrada As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parEntrada", OleDb.OleDbType.Double)
    myParEntrada.SourceColumn = "Entrada"
    Dim myParSaida As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parSaida", OleDb.OleDbType.Double)
    myParSaida.SourceColumn = "Saida"
    Dim myParSaldo As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parSaldo", OleDb.OleDbType.Double)
    myParSaldo.SourceColumn = "Saldo"
    Dim myParIdLivro As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parIdLivro", OleDb.OleDbType.Double)
    myParIdLivro.SourceColumn = "IdLivro"
    ' Update runs the UpdateCommand once for each Modified row, filling each parameter from its
    ' SourceColumn. It opens and closes myConexao itself when the connection is closed.
    objAdaptador.Update(dSetLivroAnterior.Tables(0))
  End Sub

  ''' <summary>
  ''' Builds the same update command as UpdateLivro_com_dSetLivroAnterior, but against the table
  ''' named by strLivroVersao and with the rows of dSetLivro.
  ''' </summary>
  Private Sub UpdateLivro_com_dSetLivro()
    Dim strSQL As String
    strSQL = "UPDATE "
    strSQL += strLivroVersao
    strSQL += " SET dia=parDia, historico=parHistorico, entrada=parEntrada, Saida=parSaida, "
    strSQL += "Saldo=parSaldo WHERE IdLivro = parIdLivro"
    objAdaptador.UpdateCommand = New OleDb.OleDbCommand(strSQL, myConexao)
    Dim myParDia As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parDia", OleDb.OleDbType.Date)
    myParDia.SourceColumn = "Dia"
    objAdaptador.UpdateCommand.Parameters.Add("parHistorico", OleDb.OleDbType.Char, 25, "historico")
    Dim myParEntrada As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parEntrada", OleDb.OleDbType.Double)
    myParEntrada.SourceColumn = "Entrada"
    Dim myParSaida As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parSaida", OleDb.OleDbType.Double)
    myParSaida.SourceColumn = "Saida"
    Dim myParSaldo As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parSaldo", OleDb.OleDbType.Double)
    myParSaldo.SourceColumn = "Saldo"
    Dim myParIdLivro As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parIdLivro", OleDb.OleDbType.Double)
    myParIdLivro.SourceColumn = "IdLivro"
    objAdaptador.Update(dSetLivro.Tables(0))
  End Sub

  ''' <summary>
  ''' Saves every pending change in the first table of dSetEntrada to the Firebird table named by
  ''' strEntradaSaidaVersao. It returns False after showing a message if the save throws, and True
  ''' otherwise.
  ''' </summary>
  Public Function UpdateEntradaSaida_com_dSetEntrada() As Boolean
    Dim strDELETEsql As String
    Dim strINSERTsql As String
    Dim strSQL As String
    strSQL = "UPDATE "
    strSQL += strEntradaSaidaVersao
    strSQL += " SET IdSaldo=@IdSaldo, HistoricoES=@HistoricoES, HistoricoComplementar=@HistoricoComplementar, ValorES=@ValorES, ES=@ES, IdPessoa=@IdPessoa, IdHistorico=@IdHistorico WHERE IdES = @IdES"
    objAdaptadorF.UpdateCommand = New FbCommand(strSQL, myConexaoF)
    ' @IdSaldo has a fixed Value and no SourceColumn, so every updated or inserted row is tied to
    ' the intIdLivro that is current when the commands are built; callers must set intIdLivro
    ' before calling.
    objAdaptadorF.UpdateCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
    objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 50, "HistoricoES")
    objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "HistoricoComplementar")
    Dim myParValorES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@ValorES", FbDbType.Double)
    myParValorES.SourceColumn = "ValorES"
    ' ES is likewise fixed to T for every row sent, whatever the dataset holds.
    objAdaptadorF.UpdateCommand.Parameters.Add("@ES", FbDbType.Char).Value = "T"
    Dim myParIdPessoa As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdPessoa", FbDbType.Numeric)
    myParIdPessoa.SourceColumn = "IdPessoa"
    Dim myParIdHistorico As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdHistorico", FbDbType.Numeric)
    myParIdHistorico.SourceColumn = "IdHistorico"
    Dim myParIdES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdES", FbDbType.Numeric)
    myParIdES.SourceColumn = "IdES"
    strINSERTsql = "INSERT INTO "
    strINSERTsql += strEntradaSaidaVersao
    ' IdES is left out of the insert column list, while updates and deletes match rows on it.
    strINSERTsql += " ( IdSaldo, HistoricoES, HistoricoComplementar, ValorES, ES, IdPessoa, IdHistorico) VALUES (@IdSaldo, @HistoricoES, @HistoricoComplementar, @ValorES, @ES, @IdPessoa, @IdHistorico)"
    objAdaptadorF.InsertCommand = New FbCommand(strINSERTsql, myConexaoF)
    ' The insert repeats the fixed IdSaldo and ES values of the update command.
    objAdaptadorF.InsertCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
    objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 50, "HistoricoES")
    objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "HistoricoComplementar")
    Dim myParValorESIns As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@ValorES", FbDbType.Double)
    myParValorESIns.SourceColumn = "ValorES"
    objAdaptadorF.InsertCommand.Parameters.Add("@ES", FbDbType.Char).Value = "T"
    Dim myParIdPessoaIns As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@IdPessoa", FbDbType.Integer)
    myParIdPessoaIns.SourceColumn = "IdPessoa"
    Dim myParIdHistoricoIns As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@IdHistorico", FbDbType.Integer)
    myParIdHistoricoIns.SourceColumn = "IdHistorico"
    strDELETEsql = "DELETE   FROM "
    strDELETEsql += strEntradaSaidaVersao
    strDELETEsql += " WHERE IdES=@IdES"
    ' Deleted rows are matched by IdES alone, which the adapter takes from the row's original
    ' values.
    objAdaptadorF.DeleteCommand = New FbCommand(strDELETEsql, myConexaoF)
    Dim myParIdESDEL As FbParameter = objAdaptadorF.DeleteCommand.Parameters.Add("@IdES", FbDbType.Numeric)
    myParIdESDEL.SourceColumn = "IdES"
    Try

      ' Update picks the Insert, Update or Delete command for each row from its RowState. If it
      ' fails partway through the table, rows already sent stay in the database and the rest
      ' remain pending in the dataset.
      objAdaptadorF.Update(dSetEntrada.Tables(0))
    Catch ex As Exception
      MsgBox("Operação não realizada." & "O sistema retornou: " & "-UpdateEntradaSaidaComdSetEntrada- " & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
      ' Assigning to the function name sets its result; Exit Function then returns False without
      ' reaching the True below.
      UpdateEntradaSaida_com_dSetEntrada = False
      Exit Function
    Finally

    End Try
    UpdateEntradaSaida_com_dSetEntrada = True
  End Function

  ''' <summary>
  ''' Performs the same save as UpdateEntradaSaida_com_dSetEntrada, but without IdPessoa and
  ''' IdHistorico and with HistoricoES sized 25.
  ''' </summary>
  Public Function UpdateEntradaSaida_com_dSetEntrada_OLD2() As Boolean
    Dim strDELETEsql As String
    Dim strINSERTsql As String
    Dim strSQL As String
    strSQL = "UPDATE "
    strSQL += strEntradaSaidaVersao
    strSQL += " SET IdSaldo=@IdSaldo, HistoricoES=@HistoricoES, HistoricoComplementar=@HistoricoComplementar, ValorES=@ValorES, ES=@ES WHERE IdES = @IdES"
    objAdaptadorF.UpdateCommand = New FbCommand(strSQL, myConexaoF)
    objAdaptadorF.UpdateCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
    objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 25, "HistoricoES")
    objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "HistoricoComplementar")
    Dim myParValorES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@ValorES", FbDbType.Double)
    myParValorES.SourceColumn = "ValorES"
    objAdaptadorF.UpdateCommand.Parameters.Add("@ES", FbDbType.Char).Value = "T"
    Dim myParIdES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdES", FbDbType.Numeric)
    myParIdES.SourceColumn = "IdES"
    strINSERTsql = "INSERT INTO "
    strINSERTsql += strEntradaSaidaVersao
    strINSERTsql += " ( IdSaldo, HistoricoES, HistoricoComplementar, ValorES, ES) VALUES (@IdSaldo, @HistoricoES, @HistoricoComplementar, @ValorES, @ES)"
    objAdaptadorF.InsertCommand = New FbCommand(strINSERTsql, myConexaoF)
    objAdaptadorF.InsertCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
    objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 25, "HistoricoES")
    objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "HistoricoComplementar")
    Dim myParValorESIns As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@ValorES", FbDbType.Double)
    myParValorESIns.SourceColumn = "ValorES"
    objAdaptadorF.InsertCommand.Parameters.Add("@ES", FbDbType.Char).Value = "T"
    strDELETEsql = "DELETE   FROM "
    strDELETEsql += strEntradaSaidaVersao
    strDELETEsql += " WHERE IdES=@IdES"
    objAdaptadorF.DeleteCommand = New FbCommand(strDELETEsql, myConexaoF)
    Dim myParIdESDEL As FbParameter = objAdaptadorF.DeleteCommand.Parameters.Add("@IdES", FbDbType.Numeric)
    myParIdESDEL.SourceColumn = "IdES"
    Try

      objAdaptadorF.Update(dSetEntrada.Tables(0))
    Catch ex As Exception
      MsgBox("Operação abortada." & "O sistema retornou: " & "-UpdateEntradaSaidaComdSetEntrada- " & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
      UpdateEntradaSaida_com_dSetEntrada_OLD2 = False
      Exit Function
    Finally

    End Try
    UpdateEntradaSaida_com_dSetEntrada_OLD2 = True
  End Function


  ''' <summary>
  ''' Performs the same save through the OleDb adapter objAdaptador and myConexao, with parameters
  ''' added in the order they appear in each SQL text and with ES sent as a Boolean.
  ''' </summary>
  Public Function UpdateEntradaSaida_com_dSetEntradaOLD() As Boolean
    Dim strDELETEsql As String
    Dim strINSERTsql As String
    Dim strSQL As String
    strSQL = "UPDATE "
    strSQL += strEntradaSaidaVersao
    strSQL += " SET IdLivro=parIdLivro, historico=parHistorico, "
    strSQL += "historicoComplementar=parHistoricoComplementar, ValorES=parValorES, ES=parES WHERE IdES = parIdES"
    ' objAdaptador is shared with the UpdateLivro methods, so this replaces the UpdateCommand they
    ' set; they rebuild their own command on each call.
    objAdaptador.UpdateCommand = New OleDb.OleDbCommand(strSQL, myConexao)
    objAdaptador.UpdateCommand.Parameters.Add("parIdLivro", OleDb.OleDbType.Numeric).Value = intIdLivro
    objAdaptador.UpdateCommand.Parameters.Add("parHistorico", OleDb.OleDbType.Char, 25, "historico")
    objAdaptador.UpdateCommand.Parameters.Add("parHistoricoComplementar", OleDb.OleDbType.Char, 25, "historicoComplementar")
    Dim myParValorES As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parValorES", OleDb.OleDbType.Double)
    myParValorES.SourceColumn = "ValorES"
    objAdaptador.UpdateCommand.Parameters.Add("parES", OleDb.OleDbType.Boolean).Value = "True"
    Dim myParIdES As OleDb.OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parIdES", OleDb.OleDbType.Numeric)
    myParIdES.SourceColumn = "IdES"
    strINSERTsql = "INSERT INTO "
    strINSERTsql += strEntradaSaidaVersao
    strINSERTsql += " ( IdLivro, Historico, HistoricoComplementar, ValorES, ES) VALUES (parIdLivro, parHistorico, parHistoricoComplementar, parValorES, parES)"
    objAdaptador.InsertCommand = New OleDb.OleDbCommand(strINSERTsql, myConexao)
    objAdaptador.InsertCommand.Parameters.Add("parIdLivro", OleDb.OleDbType.Numeric).Value = intIdLivro
    objAdaptador.InsertCommand.Parameters.Add("parHistorico", OleDb.OleDbType.Char, 25, "historico")
    objAdaptador.InsertCommand.Parameters.Add("parHistoricoComplementar", OleDb.OleDbType.Char, 25, "historicocomplementar")
    Dim myParValorESIns As OleDb.OleDbParameter = objAdaptador.InsertCommand.Parameters.Add("parValorES", OleDb.OleDbType.Double)
    myParValorESIns.SourceColumn = "ValorES"
    objAdaptador.InsertCommand.Parameters.Add("parES", OleDb.OleDbType.Boolean).Value = "True"
    strDELETEsql = "Delete    FROM "
    strDELETEsql += strEntradaSaidaVersao
    strDELETEsql += " WHERE IdES=parIdES"
    objAdaptador.DeleteCommand = New OleDb.OleDbCommand(strDELETEsql, myConexao)
    Dim myParIdESDEL As OleDb.OleDbParameter = objAdaptador.DeleteCommand.Parameters.Add("parIdES", OleDb.OleDbType.Numeric)
    myParIdESDEL.SourceColumn = "IdES"
    Try
      objAdaptador.Update(dSetEntrada.Tables(0))
    Catch ex As Exception
      MsgBox("Operação abortada." & "O sistema retornou: " & "UpdateEntradaSaida_com_dSetEntrada " & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
      UpdateEntradaSaida_com_dSetEntradaOLD = False
      Exit Function
    Finally
    End Try
    UpdateEntradaSaida_com_dSetEntradaOLD = True
  End Function

  Private Sub mnuLocalizarValor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocalizarValor.Click
    Dim strValor As String
    Dim decValor As Decimal
    ' A Cancel or blank answer returns an empty string and ends the handler here.
    strValor = Trim(InputBox("Valor da entrada ou saída (ex.: 150,00):", "Localizar valor..."))
    If strValor = String.Empty Then Exit Sub
    ' TryParse follows the current culture: where the comma is the decimal separator, 150,00
    ' parses as 150. Text that is not a number shows a message instead of starting a search.
    If Not Decimal.TryParse(strValor, decValor) Then
      MsgBox("Valor inválido: " & strValor, MsgBoxStyle.Information, "Localizar valor...")
      Exit Sub
    End If
    ' The value is passed as a parameter; only the fixed condition text is joined into the SQL.
    LocalizarES("E.ValorES = @Procura", FbDbType.Decimal, decValor, "Localizar valor...")
  End Sub

  Private Sub mnuLocalizarHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocalizarHistorico.Click
    Dim strTexto As String
    strTexto = Trim(InputBox("Parte do histórico da entrada ou saída:", "Localizar histórico..."))
    If strTexto = String.Empty Then Exit Sub
    ' CONTAINING is Firebird's case-insensitive substring test, and both columns share the one
    ' @Procura parameter.
    LocalizarES("(E.HistoricoES CONTAINING @Procura OR E.HistoricoComplementar CONTAINING @Procura)", FbDbType.VarChar, strTexto, "Localizar histórico...")
  End Sub

  ' Posição do Localizar: o dia do último achado e a busca (condição e valor) que o achou.
  Private diaLocalizado As String = String.Empty, strCondicaoLocalizada As String = String.Empty, valorLocalizado As Object

  ''' <summary>
  ''' Finds, in day order, the first day after diaLocalizado with an entry or exit that meets
  ''' strCondicao, shows its month and selects it. The same search goes on to the next hit; another
  ''' condition or value, or nothing more found, starts again from the beginning of the book.
  ''' </summary>
  Private Sub LocalizarES(ByVal strCondicao As String, ByVal tipoProcura As FbDbType, ByVal valorProcura As Object, ByVal strTitulo As String)
    ' objIdSaldo stays Nothing unless a row is read, and that is how a miss is detected below.
    Dim objIdSaldo As Object = Nothing
    Dim dteDia As Date
    ' When SalvarESeditada returns True, the search ends before the saved position is touched.
    salvarES = SalvarESeditada()
    If salvarES Then Exit Sub
    ' The position resets on a new condition, compared ignoring case, or on a new value. On the
    ' first call valorLocalizado is Nothing and Equals returns False. Decimal 150 and 150.00 are
    ' equal, so they continue the same walk, while the strings abc and ABC start over.
    If strCondicao <> strCondicaoLocalizada OrElse Not valorProcura.Equals(valorLocalizado) Then diaLocalizado = String.Empty
    strCondicaoLocalizada = strCondicao
    valorLocalizado = valorProcura

    ' FIRST 1 is Firebird's row limit, and ORDER BY S.DiaSaldoAtual makes that single row the
    ' earliest matching day.
    Dim strSQL As String = "SELECT FIRST 1 S.IdSaldo, S.DiaSaldoAtual FROM " & strSaldoVersao & " AS S INNER JOIN "
    strSQL &= strEntradaSaidaVersao & " AS E ON S.IdSaldo = E.IdSaldo WHERE " & strCondicao
    ' The test is strictly later, so several matching entries on one day count as one hit, and the
    ' next search moves on to a later day.
    If diaLocalizado <> String.Empty Then strSQL &= " AND S.DiaSaldoAtual > @Dia"
    strSQL &= " ORDER BY S.DiaSaldoAtual"
    Dim cmdLocalizar As New FbCommand(strSQL, myConexaoF)
    cmdLocalizar.Parameters.Add("@Procura", tipoProcura).Value = valorProcura
    ' CDate reads back the string written by Convert.ToString(dteDia) below, both under the
    ' current culture; FbDbType.Date carries no time part.
    If diaLocalizado <> String.Empty Then cmdLocalizar.Parameters.Add("@Dia", FbDbType.Date).Value = CDate(diaLocalizado)
    Try
      ' The reader needs an open connection; the Finally closes it on every path, including the
      ' Exit Sub in the Catch.
      myConexaoF.Open()
      Dim rdrLocalizar As FbDataReader = cmdLocalizar.ExecuteReader()
      If rdrLocalizar.Read() Then
        objIdSaldo = rdrLocalizar(0)
        dteDia = Convert.ToDateTime(rdrLocalizar(1))
      End If
      rdrLocalizar.Close()
    Catch ex As Exception
      MsgBox("Banco de dados com problemas. -LocalizarES-" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
      Exit Sub
    Finally
      myConexaoF.Close()
    End Try

    ' A miss clears the position, so the next call with the same search starts again from the
    ' first matching day.
    If objIdSaldo Is Nothing Then
      diaLocalizado = String.Empty
      MsgBox("Nada mais encontrado." & vbNewLine & "A próxima busca começa do início do livro.", MsgBoxStyle.Information, strTitulo)
      Exit Sub
    End If
    diaLocalizado = Convert.ToString(dteDia)

    ' The combo index is set to the month number, so month 3 sets SelectedIndex 3, and formLoading
    ' is True only during that change. The grid is then redrawn for the found month in
    ' anoSelecionado, not in the year of the found day.
    mesSelecionado = dteDia.Month
    formLoading = True
    cmbMes.SelectedIndex = mesSelecionado
    formLoading = False
    MostrarMesGridLivro(mesSelecionado, anoSelecionado)
    ' intIdLivro takes the found IdSaldo, which is then passed to SelecionarLinhaGridLivro.
    intIdLivro = Convert.ToInt64(objIdSaldo)
    SelecionarLinhaGridLivro(intIdLivro)
  End Sub

  Private Sub mnuTutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTutorial.Click
    ' Opens the compiled help file garvaTix.chm with this form as its parent.
    Help.ShowHelp(Me, "garvaTix.chm")
  End Sub

  Private Sub mnuSuporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSuporte.Click
    ' Where no browser takes the address (as under Mono), Process.Start throws and would end the program.
    Try
      System.Diagnostics.Process.Start("www.fornecedor.example/download.htm")
    Catch ex As Exception
      ' The message repeats the address so it can be typed in by hand.
      MsgBox("Acesse: www.fornecedor.example/download.htm" & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "Obter suporte...")
    End Try
  End Sub

  Private Sub mnuLicenca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenca.Click
    ' serialValido chooses between the registered text, with diaExpira shown as day/month/year,
    ' and the trial text.
    Dim strLicenca As String = "Licenciado: " & strNomeEmpresa & vbNewLine
    If serialValido Then
      strLicenca &= "Licença registrada, válida até " & Format(diaExpira, "dd/MM/yyyy") & "."
    Else
      strLicenca &= "Versão de teste, sem serial válido." & vbNewLine & "Veja o menu Serial/Obter Serial."
    End If
    MsgBox(strLicenca, MsgBoxStyle.Information, "Licença de uso...")
  End Sub

  Private Sub mnuSobre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSobre.Click
    ' The about box is built from strVersao and strNomeEmpresa.
    MsgBox("GarvaTix - Livro Caixa" & vbNewLine & "Versão " & strVersao & vbNewLine & "Licenciado: " & strNomeEmpresa, MsgBoxStyle.Information, "Sobre...")
  End Sub

End Class
