' Turns table and column metadata into text: SQL statements (CREATE TABLE, parameterised INSERT,
' UPDATE, SELECT and DELETE), the source of a VB entity class, and arbitrary code expanded from a
' template of bracket keywords. Every method is Shared and keeps no state between calls. Each
' builds its result in local StringBuilders from the TableInfo and the ordered column list it is
' given, so list order is output order. The template path starts in BuildWithTemplet, which scans
' characters and asks GetKeyWordType to classify each [keyword]. It substitutes values through
' GetCodeFromKeyWord_1 and calls itself to expand block bodies once per selected column, while
' GetDataType maps integer type codes through caller-supplied SortedLists for both the entity and
' template paths.
Imports DataDesign.Model

Public Class BuildCommand
    ''' <summary>
    ''' 生成创建表的Create sql语句
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <returns>sql语句</returns>
    ''' <remarks></remarks>
    Public Shared Function SQL_CreateTable(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo)) As String
        ' Column definitions go to sbSQL, while primary-key column names are collected separately
        ' in sbPKSQL so a single table-level constraint can follow the last column.
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbPKSQL As New System.Text.StringBuilder '主键index 
        ' Both counters start at 1 and mean "next position": value 1 marks the first column (no
        ' leading comma) and the first key column (which opens the CONSTRAINT clause).
        Dim intKeyIndex As Integer = 1
        Dim intIndex As Integer = 1

        Try
            With modelTable
                '创建表
                sbSQL.Append("CREATE TABLE ")
                ' The table name is written untrimmed and followed by the opening parenthesis and
                ' a CRLF, so each column then sits on its own line indented by four spaces.
                sbSQL.Append(.TableName & "( " & vbCrLf)
                '循环列，创建表中的所有列
                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn
                        '第一个
                        If intIndex = 1 Then
                            ' A comma is written before every column except the first, which
                            ' avoids a trailing comma without needing the list length in advance.
                            sbSQL.Append("    " & .ColumnName)
                        Else
                            sbSQL.Append("," & vbCrLf & "    " & .ColumnName)
                        End If

                        '数据类型
                        If String.Compare(.DataTypeName.Trim(), "varchar") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "char") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "numeric") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "decimal") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "nchar") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "nvarchar") = 0 _
                            OrElse String.Compare(.DataTypeName.Trim(), "ntext") = 0 Then '' 需要加长度
                            ' Only the seven type names tested above get a size suffix. The test
                            ' trims DataTypeName but String.Compare is case-sensitive, so
                            ' "VARCHAR" takes the plain branch. When DataDecLen is positive the
                            ' suffix is (DataLen,DataDecLen), e.g. decimal with 18 and 2 gives "
                            ' decimal(18,2) "; otherwise it is (DataLen), e.g. " varchar(50) ".
                            If .DataDecLen > 0 Then '有小数的，则加小数位长度
                                sbSQL.Append(" " & .DataTypeName & "(" & CStr(.DataLen) & "," & .DataDecLen.ToString & ") ")
                            Else
                                ' The trailing space in the suffix means the next clause (DEFAULT,
                                ' NULL, NOT NULL) follows after two spaces.
                                sbSQL.Append(" " & .DataTypeName & "(" & CStr(.DataLen) & ") ")
                            End If
                        Else
                            ' Any other type, such as int or datetime, is written bare and DataLen
                            ' is ignored.
                            sbSQL.Append(" " & .DataTypeName)
                        End If

                        '缺省值
                        If Not .DefaultValue Is Nothing AndAlso .DefaultValue.Length > 0 Then
                            ' DefaultValue is inserted verbatim, so a string default must already
                            ' carry its own quotes or parentheses. A value that is Nothing or
                            ' empty adds no clause.
                            sbSQL.Append(" DEFAULT " & .DefaultValue)
                        End If

                        '自增字段
                        If .IsIdentity Then
                            ' IDENTITY(seed,increment) comes from IdStart and StepLen, e.g. 1 and
                            ' 1 give IDENTITY(1,1). It is written whatever the column's data type.
                            sbSQL.Append(" IDENTITY(" & .IdStart.ToString & "," & .StepLen.ToString & ")")
                        End If

                        '主键
                        If .IsKey Then
                            ' Key columns are always written NOT NULL and AllowNull is not
                            ' consulted for them, because a primary key column cannot hold nulls.
                            sbSQL.Append(" NOT NULL")
                            '所有主从键
                            If intKeyIndex = 1 Then
                                ' The constraint name uses the trimmed table name and only the
                                ' first key column. For example, table Orders with keys OrderId
                                ' and LineNo gives "CONSTRAINT PK_Orders_OrderId PRIMARY KEY
                                ' (OrderId,LineNo)".
                                sbPKSQL.Append("    CONSTRAINT PK_" & modelTable.TableName.Trim() & "_" & .ColumnName.Trim() & " PRIMARY KEY (" & .ColumnName)
                            Else
                                sbPKSQL.Append("," & .ColumnName)
                            End If
                            intKeyIndex += 1
                        Else
                            '非空
                            If .AllowNull Then
                                sbSQL.Append(" NULL")
                            Else
                                sbSQL.Append(" NOT NULL")
                            End If
                        End If
                    End With
                    intIndex += 1
                Next
                ' intKeyIndex above 1 means at least one key column was seen; with none, no
                ' constraint is written at all. The closing parenthesis is added only here because
                ' the key list is complete only after the loop.
                If intKeyIndex > 1 Then
                    sbPKSQL.Append(")")
                    sbSQL.Append("," & vbCrLf & sbPKSQL.ToString)
                End If

                ' Worked example for table T with Id int identity key and Name varchar(50)
                ' nullable: "CREATE TABLE T( ", "    Id int IDENTITY(1,1) NOT NULL,", "    Name
                ' varchar(50)  NULL,", "    CONSTRAINT PK_T_Id PRIMARY KEY (Id) )".
                sbSQL.Append(" )")

            End With

        Catch ex As Exception
            ' The rethrow keeps the message and stores the original exception as InnerException,
            ' so callers always receive a plain Exception whatever the underlying type was.
            Throw New Exception(ex.Message, ex)
        End Try
        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' 生成插入表数据的Insert语句
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SQL_Insert(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo)) As String
        ' Column names and their @-parameters are built side by side in two buffers, so both lists
        ' keep the same order and are joined after the loop.
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbSQLValue As New System.Text.StringBuilder
        Dim intIndex As Integer = 1

        Try
            With modelTable
                sbSQL.Append("INSERT INTO ")
                sbSQL.Append(.TableName & vbCrLf & "        (")
                sbSQLValue.Append("VALUES (")

                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn
                        ' Position 1 gets no comma. Later columns get ", " and, when intIndex Mod
                        ' 10 = 1 (positions 11, 21, 31 and so on), a line break as well, so 25
                        ' columns wrap as 10, 10 and 5 per line in both lists.
                        If intIndex = 1 Then
                            sbSQL.Append(.ColumnName)
                            ' The parameter name is the raw column name prefixed with @, so the
                            ' command that runs this text must add parameters named exactly
                            ' @ColumnName.
                            sbSQLValue.Append("@" & .ColumnName)
                        ElseIf intIndex Mod 10 = 1 Then '10个一个换行
                            sbSQL.Append("," & vbCrLf & "         " & .ColumnName)
                            sbSQLValue.Append("," & vbCrLf & "        @" & .ColumnName)
                        Else
                            sbSQL.Append(", " & .ColumnName)
                            sbSQLValue.Append(", @" & .ColumnName)
                        End If
                    End With
                    intIndex += 1
                Next

                sbSQLValue.Append(") ")
                sbSQL.Append(") ")
                ' Result for columns A and B on table T: "INSERT INTO T", "        (A, B) ",
                ' "VALUES (@A, @B) ". Every column in the list is included, identity columns too.
                sbSQL.Append(vbCrLf & sbSQLValue.ToString)
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' 生成更新表数据的Update语句
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SQL_Update(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo)) As String
        ' SET assignments go to sbSQL and key predicates to sbWhere. A key column therefore never
        ' appears in the SET list, and the WHERE clause always comes after it.
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbWhere As New System.Text.StringBuilder
        ' intIndex counts only non-key columns and intKeyIndex only key columns. Each starts at 1,
        ' so its first entry gets no separator.
        Dim intKeyIndex As Integer = 1
        Dim intIndex As Integer = 1

        Try
            With modelTable
                sbSQL.Append("UPDATE ")
                sbSQL.Append(.TableName & " SET " & vbCrLf & "        ")
                sbWhere.Append("WHERE ")


                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn
                        '非主键
                        If Not .IsKey Then
                            '第一个
                            If intIndex = 1 Then
                                ' Each assignment has the form Col=@Col, reusing the column name
                                ' as the parameter name.
                                sbSQL.Append(.ColumnName & "=@" & .ColumnName)
                            ElseIf intIndex Mod 5 = 1 Then '5个一个换行
                                ' Mod 5 = 1 breaks the line before the 6th, 11th, ... non-key
                                ' column. Key columns do not advance intIndex, so they do not move
                                ' where the breaks fall.
                                sbSQL.Append("," & vbCrLf & "        " & .ColumnName & "=@" & .ColumnName)
                            Else
                                sbSQL.Append(", " & .ColumnName & "=@" & .ColumnName)
                            End If
                            intIndex += 1
                        Else
                            '主键
                            If intKeyIndex = 1 Then
                                ' Key predicates are joined with AND, e.g. keys A and B give
                                ' "WHERE A=@A AND B=@B".
                                sbWhere.Append(.ColumnName & "=@" & .ColumnName)
                            Else
                                sbWhere.Append(" AND " & .ColumnName & "=@" & .ColumnName)
                            End If
                            intKeyIndex += 1
                        End If
                    End With
                Next
                ' The WHERE text is appended whatever the loop found. The list therefore needs at
                ' least one key column and one non-key column for the statement to have both a
                ' predicate and an assignment.
                sbSQL.Append(vbCrLf & sbWhere.ToString)
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' 生成查询表数据的Select语句
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SQL_Select(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo)) As String
        ' sbWhere starts with the FROM clause, so the optional WHERE predicates can be appended to
        ' it and both are attached after the select list in one step.
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbWhere As New System.Text.StringBuilder
        Dim intKeyIndex As Integer = 1
        Dim intIndex As Integer = 1

        Try
            With modelTable
                sbSQL.Append("SELECT ")
                sbSQL.Append(vbCrLf & "        ")
                sbWhere.Append("FROM " & .TableName)

                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn
                        ' Every column, key or not, goes into the select list. Line breaks fall
                        ' before positions 11, 21, ... as in SQL_Insert.
                        If intIndex = 1 Then
                            sbSQL.Append(.ColumnName)
                        ElseIf intIndex Mod 10 = 1 Then '10个一个换行
                            sbSQL.Append("," & vbCrLf & "        " & .ColumnName)
                        Else
                            sbSQL.Append(", " & .ColumnName)
                        End If
                        '主键
                        If .IsKey Then
                            ' The first key column opens " WHERE " and later ones add " AND ".
                            ' With no key columns the statement has no WHERE clause and selects
                            ' from the whole table.
                            If intKeyIndex = 1 Then
                                sbWhere.Append(" WHERE " & .ColumnName & "=@" & .ColumnName)
                            Else
                                sbWhere.Append(" AND " & .ColumnName & "=@" & .ColumnName)
                            End If
                            intKeyIndex += 1
                        End If
                        intIndex += 1
                    End With
                Next
                ' Example for table T with key Id and column Name: "SELECT ", "        Id, Name",
                ' "FROM T WHERE Id=@Id".
                sbSQL.Append(vbCrLf & sbWhere.ToString)
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' 生成删除表数据的Delete语句
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SQL_Delete(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo)) As String
        ' Only key columns matter here; non-key columns in the list are skipped, and the
        ' predicates are built straight onto the statement.
        Dim sbSQL As New System.Text.StringBuilder
        Dim intKeyIndex As Integer = 1

        Try
            With modelTable
                sbSQL.Append("DELETE FROM " & .TableName)

                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn
                        '主键
                        If .IsKey Then
                            '第一个
                            If intKeyIndex = 1 Then
                                ' WHERE is written only when the first key column is found, so a
                                ' list without key columns yields just "DELETE FROM T".
                                sbSQL.Append(" WHERE " & .ColumnName & "=@" & .ColumnName)
                            Else
                                sbSQL.Append(" AND " & .ColumnName & "=@" & .ColumnName)
                            End If
                            intKeyIndex += 1
                        End If
                    End With
                Next
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' 生成实体类
    ''' </summary>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <param name="slDataType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Model_VB(ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo), _
        ByVal slDataType As SortedList) As String
        ' Builds the source of a VB class named after the table, with one private backing field
        ' _Name and one Public Property per mapped column, in list order.
        Dim sbModel As New System.Text.StringBuilder
        Dim sbSQL As New System.Text.StringBuilder
        Dim intKeyIndex As Integer = 1
        Dim intIndex As Integer = 1
        Dim strDataType As String = ""


        Try
            With modelTable
                sbModel.Append("''' <summary> " & vbCrLf)
                ' TableDesc must not be Nothing because its Length is read. When it is non-empty
                ' it appears in parentheses after the table name in the generated summary, e.g.
                ' "Users(User accounts)实体".
                sbModel.Append("''' " & .TableName _
                               & IIf(.TableDesc.Length > 0, "(" & .TableDesc & ")", "") _
                               & "实体" & vbCrLf)
                sbModel.Append("''' </summary>" & vbCrLf)
                sbModel.Append("''' <remarks></remarks>" & vbCrLf)
                ' The class name is the table name as stored, untrimmed, so it must already be a
                ' valid VB identifier for the generated source to compile.
                sbModel.Append("Public Class " & .TableName & vbCrLf)

                For Each modelColumn As ColumnInfo In lsColumns
                    With modelColumn

                        ' slDataType maps the column's integer DataType code to a VB type name.
                        ' GetDataType returns an empty string when the code is not a key of the
                        ' list.
                        strDataType = GetDataType(.DataType, slDataType)

                        ' Columns whose type code has no mapping are skipped entirely, so the
                        ' class gets no field or property for them rather than an untyped one.
                        If strDataType.Length > 0 Then
                            sbModel.Append(vbCrLf & "     Private _" & .ColumnName & " As " & strDataType & vbCrLf)
                            '属性
                            sbModel.Append("     ''' <summary>" & vbCrLf)
                            ' The column description becomes the property's summary text
                            ' unchanged.
                            sbModel.Append("     '''  " & .ColumnDesc & vbCrLf)
                            sbModel.Append("     ''' </summary>" & vbCrLf)
                            sbModel.Append("     ''' <value></value>" & vbCrLf)
                            sbModel.Append("     ''' <returns></returns>" & vbCrLf)
                            sbModel.Append("     Public Property " & .ColumnName & "() As " & strDataType & vbCrLf)
                            sbModel.Append("         Get" & vbCrLf)
                            sbModel.Append("             Return _" & .ColumnName & vbCrLf)
                            sbModel.Append("         End Get" & vbCrLf)
                            sbModel.Append("         Set(ByVal value As " & strDataType & ")" & vbCrLf)
                            sbModel.Append("             _" & .ColumnName & " = value" & vbCrLf)
                            sbModel.Append("         End Set" & vbCrLf)
                            sbModel.Append("     End Property" & vbCrLf)
                        End If
                    End With
                Next

                ' Closes the generated class. The result is returned as text for the caller to
                ' save or show; nothing is compiled here.
                sbModel.Append(" End Class")
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return sbModel.ToString
    End Function

    '常量
    Public Shared Function GetKeyWordType(ByVal strKeyWord As String) As Byte
        ' Classifies a bracket keyword for BuildWithTemplet. Type 1 is a value substituted in
        ' place, 2 opens a block, 3 closes one (the opener's name prefixed by /), 4 edits the
        ' output, and 0 is unknown and echoed back literally. The match is on the exact text
        ' between the brackets with no trimming, so "[ TableName]" is type 0.
        Dim bytType As Byte = 0

        Select Case strKeyWord
            Case "ShortDate"
                bytType = 1
            Case "TableName"
                bytType = 1
            Case "TableDesc"
                bytType = 1
            Case "ColumnName"
                bytType = 1
            Case "L_DataType"
                bytType = 1
            Case "P_DataType"
                bytType = 1
            Case "DataType"
                bytType = 1
            Case "C_DataLen"
                bytType = 1
            Case "DataLen"
                bytType = 1
            Case "ColumnDesc"
                bytType = 1
            Case "DataPLen"
                bytType = 1
            Case "DataDecLen"
                bytType = 1
            Case "IdStart"
                bytType = 1
            Case "StepLen"
                bytType = 1
            Case "DefaultValue"
                bytType = 1
            Case "ColumnNote"
                bytType = 1

            ' These type-1 keywords summarise several columns at once rather than reading a single
            ' column's property.
            Case "KeyColumns"
                bytType = 1
            Case "IndexColumns"
                bytType = 1
            Case "IdentityColumn"
                bytType = 1
            Case "ColumnsList"
                bytType = 1
            Case "ColumnsList_NotKey"
                bytType = 1
            Case "ColumnsList_NotIdentity"
                bytType = 1
            Case "ColumnsList_ForeignColumns"
                bytType = 1
            Case "ColumnCount"
                bytType = 1
            Case "KeyColumnCount"
                bytType = 1
            Case "IndexColumnCount"
                bytType = 1
            Case "IdentityColumnCount"
                bytType = 1

            ' The Exists openers share type 2 with the Each loops. BuildWithTemplet treats all of
            ' them as blocks and differs only in how many times it expands the body.
            Case "EachColumn"
                bytType = 2
            Case "EachKeyColumn"
                bytType = 2
            Case "EachIndexColumn"
                bytType = 2
            Case "EachIdentityColumn"
                bytType = 2
            Case "EachColumn_NotKey"
                bytType = 2
            Case "EachColumn_NotIndex"
                bytType = 2
            Case "EachColumn_NotIndentity"
                bytType = 2
            Case "ExistsKey"
                bytType = 2
            Case "ExistsIndex"
                bytType = 2
            Case "ExistsIdentity"
                bytType = 2

            ' Each closer must be spelled as its opener with a leading slash. BuildWithTemplet
            ' strips the slash and compares the rest against the opener it is tracking.
            Case "/ExistsKey"
                bytType = 3
            Case "/ExistsIndex"
                bytType = 3
            Case "/ExistsIdentity"
                bytType = 3
            Case "/EachColumn"
                bytType = 3
            Case "/EachKeyColumn"
                bytType = 3
            Case "/EachIndexColumn"
                bytType = 3
            Case "/EachIdentityColumn"
                bytType = 3
            Case "/EachColumn_NotKey"
                bytType = 3
            Case "/EachColumn_NotIndex"
                bytType = 3
            Case "/EachColumn_NotIndentity"
                bytType = 3

            ' Control words emit no text of their own. They edit the output buffer as it stands:
            ' RemoveChar and BackSpace drop its last character, while Space and Enter append one.
            Case "RemoveChar"
                bytType = 4
            Case "BackSpace"
                bytType = 4
            Case "Space"
                bytType = 4
            Case "Enter"
                bytType = 4
            ' EachIndex is a value keyword (type 1) even though it is listed here. It prints the
            ' loop counter passed into BuildWithTemplet.
            Case "EachIndex"
                bytType = 1
            Case Else
                bytType = 0
        End Select

        Return bytType
    End Function

    ''' <summary>
    ''' 递归替换EachColumn及其内部的代码
    ''' </summary>
    ''' <param name="strTemplet"></param>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <param name="lsEachColumns"></param>
    ''' <param name="slL_DataType"></param>
    ''' <param name="slP_DataType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function BuildWithTemplet(ByVal strTemplet As String, ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo), _
         ByVal lsEachColumns As List(Of ColumnInfo), ByVal slL_DataType As SortedList, ByVal slP_DataType As SortedList, ByVal intEachIndex As Integer) As String

        Dim strCode As String = ""
        ' sbCode holds the expanded output. While a block is open, characters are diverted into
        ' sbKeyWord instead, which collects the raw body to be expanded when the block closes.
        Dim sbCode As New System.Text.StringBuilder
        '判断是否关键字
        Dim boolKeyWord As Boolean = False
        ' sbKeyWord stays Nothing until the first block opener creates it. Only block mode writes
        ' to it, and block mode is entered only after that creation.
        Dim sbKeyWord As Text.StringBuilder = Nothing
        Dim strKeyWord As String = ""
        ' strInMessureKeyWord accumulates the characters between "[" and "]" while boolInMessure
        ' is True.
        Dim strInMessureKeyWord As String = ""
        Dim intTypeKeyWord As Byte
        Dim boolInMessure As Boolean = False
        '是Datadesign中已有的自定义关键字
        Dim boolIsDataDesignKeyWord As Boolean = False
        ' intLevel counts nested openers with the same name as the tracked block. An inner
        ' [EachColumn]...[/EachColumn] therefore stays inside the body, and only the matching
        ' outer closer ends it.
        Dim intLevel As Integer = 0
        ' strEachKeyWord holds the name of the block currently being collected, e.g.
        ' EachKeyColumn.
        Dim strEachKeyWord As String = ""

        Try
            '遍历所有字符
            For Each ch As Char In strTemplet
                ' Block mode: nothing is expanded here. Keywords are put back in brackets so the
                ' body can be parsed again by the recursive call, and only the matching closer
                ' triggers expansion.
                If boolIsDataDesignKeyWord Then '是自定义的关键字，需要进一步处理
                    Select Case ch
                        Case "["c '子关键字
                            ' A second "[" before any "]" means the first one was literal text. It
                            ' is written back with whatever had been captured, and capture
                            ' restarts at the new bracket.
                            If boolInMessure Then
                                sbKeyWord.Append("[" & strInMessureKeyWord)
                                strInMessureKeyWord = ""
                            Else
                                boolInMessure = True
                                strInMessureKeyWord = ""
                            End If
                        Case "]"c
                            If boolInMessure Then
                                ' Keywords are classified here only to track nesting and find the
                                ' matching closer. Types 1, 4 and 0 simply go back into the body.
                                intTypeKeyWord = GetKeyWordType(strInMessureKeyWord)
                                Select Case intTypeKeyWord
                                    Case 2 'Each的，加level
                                        ' Only a nested opener with the same name raises the
                                        ' level. An opener with another name, e.g. EachKeyColumn
                                        ' inside EachColumn, is copied and handled when the body
                                        ' is expanded.
                                        If String.Compare(strInMessureKeyWord, strEachKeyWord) = 0 Then
                                            intLevel += 1
                                        End If
                                        sbKeyWord.Append("[" & strInMessureKeyWord & "]")
                                    Case 3 'Each的End
                                        ' Stripping "/" turns [/EachColumn] into EachColumn for
                                        ' the comparison. A closer with any other name is copied
                                        ' into the body unchanged.
                                        If String.Compare(strInMessureKeyWord.Replace("/", "").Trim, strEachKeyWord) = 0 Then
                                            If intLevel = 0 Then
                                                ' Level 0 means this closer ends the tracked block.
                                                ' The flag is cleared before expanding so the
                                                ' characters after the closer are parsed in normal
                                                ' mode again.
                                                boolIsDataDesignKeyWord = False
                                                'End 的时候
                                                Select Case strInMessureKeyWord.Replace("/", "").Trim()
                                                    Case "EachColumn"
                                                        ' The counter restarts at 0 for each loop and is
                                                        ' passed by value into the body, so [EachIndex]
                                                        ' shows the 0-based position among the columns that
                                                        ' passed the filter. When the loop ends it holds the
                                                        ' number of expansions.
                                                        intEachIndex = 0
                                                        ' [EachColumn] walks lsEachColumns, the list this
                                                        ' level was given, while the filtered loops below
                                                        ' walk the full lsColumns. An [EachColumn] nested
                                                        ' inside another loop body therefore runs only for
                                                        ' that body's single column.
                                                        For Each EachColumn As ColumnInfo In lsEachColumns
                                                            Dim lsColumnsEach As New List(Of ColumnInfo) '只取第一个
                                                            lsColumnsEach.Add(EachColumn)
                                                            ' The whole body is expanded again with a
                                                            ' one-element list, so [ColumnName] and similar
                                                            ' keywords read the current column. Example: body
                                                            ' "[ColumnName]," with columns Id and Name yields
                                                            ' "Id," then "Name,", and a following [RemoveChar]
                                                            ' outside the block leaves "Id,Name".
                                                            sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsEach, _
                                                               slL_DataType, slP_DataType, intEachIndex))
                                                            intEachIndex += 1
                                                        Next
                                                    Case "EachKeyColumn"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            ' With columns A, B and C, where A and C are keys,
                                                            ' the body is expanded twice, first for A and then
                                                            ' for C, and B contributes nothing.
                                                            If modelColumn.IsKey Then
                                                                Dim lsColumnsKey As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsKey.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsKey, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "EachIndexColumn"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If modelColumn.IsIndex Then
                                                                Dim lsColumnsIndex As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsIndex.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIndex, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "EachIdentityColumn"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If modelColumn.IsIdentity Then
                                                                Dim lsColumnsIdentity As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsIdentity.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIdentity, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "EachColumn_NotKey"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If Not modelColumn.IsKey Then
                                                                Dim lsColumnsKey As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsKey.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsKey, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "EachColumn_NotIndex"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If Not modelColumn.IsIndex Then
                                                                Dim lsColumnsIndex As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsIndex.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIndex, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "EachColumn_NotIndentity"
                                                        intEachIndex = 0
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If Not modelColumn.IsIdentity Then
                                                                Dim lsColumnsIdentity As New List(Of ColumnInfo) '只取第一个
                                                                lsColumnsIdentity.Add(modelColumn)
                                                                sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIdentity, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                                intEachIndex += 1
                                                            End If
                                                        Next
                                                    Case "ExistsKey"
                                                        ' The Exists blocks expand the body at most once,
                                                        ' and only if some column has the flag. They pass a
                                                        ' copy of the full column list, so inside the body
                                                        ' column-valued keywords read the table's first
                                                        ' column and [ColumnCount] counts every column.
                                                        Dim boolExistsKey As Boolean = False
                                                        Dim lsColumnsKey As New List(Of ColumnInfo)
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If modelColumn.IsKey Then
                                                                boolExistsKey = True
                                                            End If
                                                            lsColumnsKey.Add(modelColumn)
                                                        Next
                                                        If boolExistsKey Then
                                                            sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsKey, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                        End If
                                                    Case "ExistsIndex"
                                                        Dim boolExistsIndex As Boolean = False
                                                        Dim lsColumnsIndex As New List(Of ColumnInfo)
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If modelColumn.IsIndex Then
                                                                boolExistsIndex = True
                                                            End If
                                                            lsColumnsIndex.Add(modelColumn)
                                                        Next
                                                        If boolExistsIndex Then
                                                            sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIndex, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                        End If
                                                    Case "ExistsIdentity"
                                                        Dim boolExistsIdentity As Boolean = False
                                                        Dim lsColumnsIdentity As New List(Of ColumnInfo)
                                                        For Each modelColumn As ColumnInfo In lsColumns
                                                            If modelColumn.IsIdentity Then
                                                                boolExistsIdentity = True
                                                            End If
                                                            lsColumnsIdentity.Add(modelColumn)
                                                        Next
                                                        If boolExistsIdentity Then
                                                            sbCode.Append(BuildWithTemplet(sbKeyWord.ToString, modelTable, lsColumns, lsColumnsIdentity, _
                                                                   slL_DataType, slP_DataType, intEachIndex))
                                                        End If
                                                    Case Else
                                                        sbKeyWord.Append(strInMessureKeyWord.Replace("/", "").Trim() & sbKeyWord.ToString & "[" & strInMessureKeyWord & "]")
                                                End Select
                                            Else '有level的时候
                                                ' A same-name closer at a positive level ends a
                                                ' nested block. It is kept in the body and the level
                                                ' drops by one.
                                                sbKeyWord.Append("[" & strInMessureKeyWord & "]")
                                                intLevel -= 1
                                            End If
                                        Else
                                            sbKeyWord.Append("[" & strInMessureKeyWord & "]")
                                        End If
                                    Case Else '只是普通的关键字
                                        sbKeyWord.Append("[" & strInMessureKeyWord & "]")
                                End Select
                                ' Capture state is reset after every "]" that closed a keyword, in
                                ' either mode.
                                strInMessureKeyWord = ""
                                boolInMessure = False
                            Else
                                ' A "]" outside any keyword is ordinary body text.
                                sbKeyWord.Append("]")
                            End If

                        Case Else
                            If boolInMessure Then
                                strInMessureKeyWord = strInMessureKeyWord & ch
                            Else
                                sbKeyWord.Append(ch)
                            End If
                    End Select
                Else '常规字符，默认所有字符都合格
                    Select Case ch
                        Case "["c '子关键字
                            If boolInMessure Then
                                ' As in block mode, an unmatched "[" is written out literally
                                ' together with the text captured so far.
                                sbCode.Append("[" & strInMessureKeyWord)
                                strInMessureKeyWord = ""
                            Else
                                boolInMessure = True
                                strInMessureKeyWord = ""
                            End If
                        Case "]"c
                            If boolInMessure Then
                                intTypeKeyWord = GetKeyWordType(strInMessureKeyWord)
                                Select Case intTypeKeyWord
                                    Case 1
                                        If boolIsDataDesignKeyWord Then '是Datadesign自定义关键字的处理，需要等待特定结束符号
                                            sbKeyWord.Append("[" & strInMessureKeyWord & ch)
                                        Else
                                            ' Value keywords are resolved against lsEachColumns,
                                            ' not lsColumns. At the top level that is the caller's
                                            ' list; inside a loop body it is the single current
                                            ' column, so [ColumnsList] or [ColumnCount] then cover
                                            ' that one column only.
                                            sbCode.Append(GetCodeFromKeyWord_1(strInMessureKeyWord, modelTable, lsEachColumns, slL_DataType, slP_DataType, intEachIndex))
                                        End If
                                    Case 2
                                        ' A block opener switches to block mode. The body
                                        ' collected from here until the matching closer is
                                        ' expanded in one go when the closer arrives.
                                        strEachKeyWord = strInMessureKeyWord
                                        sbKeyWord = New Text.StringBuilder
                                        intLevel = 0
                                        boolIsDataDesignKeyWord = True
                                    Case 3 'End
                                        ' A closer with no open block is dropped and produces no
                                        ' output.
                                        boolIsDataDesignKeyWord = False
                                    Case 4 '控制符号
                                        Select Case strInMessureKeyWord
                                            Case "RemoveChar"
                                                ' RemoveChar and BackSpace drop the last character
                                                ' already produced at this level. Inside a loop
                                                ' body, each recursion has its own sbCode, so they
                                                ' act on the current iteration's output only. On an
                                                ' empty buffer Remove throws
                                                ' ArgumentOutOfRangeException, which the Catch below
                                                ' rewraps.
                                                sbCode.Remove(sbCode.Length - 1, 1)
                                            Case "BackSpace"
                                                sbCode.Remove(sbCode.Length - 1, 1)
                                            Case "Space"
                                                sbCode.Append(" ")
                                            Case "Enter"
                                                sbCode.Append(vbCrLf)
                                        End Select
                                    Case Else
                                        ' Unknown keywords are written back with their brackets,
                                        ' so template text such as an array index "a[i]" passes
                                        ' through unchanged.
                                        sbCode.Append("[" & strInMessureKeyWord & "]")
                                End Select
                                strInMessureKeyWord = ""
                                boolInMessure = False
                            Else
                                ' A stray "]" outside any keyword is copied as is.
                                sbCode.Append(ch)
                            End If
                        Case Else '需要开始搜索关键字
                            If boolInMessure Then
                                strInMessureKeyWord = strInMessureKeyWord & ch
                            Else
                                ' Characters outside brackets are copied straight to the output.
                                sbCode.Append(ch)
                            End If
                    End Select
                End If
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        ' If the template ends while a keyword capture or a block is still open, the pending text
        ' in strInMessureKeyWord or sbKeyWord is not added to the result.
        Return sbCode.ToString
    End Function

    ''' <summary>
    ''' 将常用的关键字转成代码
    ''' </summary>
    ''' <param name="strKeyWord"></param>
    ''' <param name="modelTable"></param>
    ''' <param name="lsColumns"></param>
    ''' <param name="slL_DataType"></param>
    ''' <param name="slP_DataType"></param>
    ''' <param name="intEachIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCodeFromKeyWord_1(ByVal strKeyWord As String, ByVal modelTable As TableInfo, ByVal lsColumns As List(Of ColumnInfo), ByVal slL_DataType As SortedList, ByVal slP_DataType As SortedList, ByRef intEachIndex As Integer)
        ' Produces the text for one type-1 keyword. Per-column keywords read only item 0 of
        ' lsColumns and emit nothing when the list is empty, while list and count keywords walk
        ' the whole list. A keyword not handled here returns an empty string.
        Dim sbCode As New System.Text.StringBuilder
        Dim intCount As Integer = 0

        Select Case strKeyWord
            Case "ShortDate" '当前日期
                ' The date uses the current culture's short date pattern.
                sbCode.Append(Now.ToShortDateString)
            Case "TableName" '表名
                sbCode.Append(modelTable.TableName.Trim())
            Case "TableDesc" '表描述
                sbCode.Append(modelTable.TableDesc.Trim())
            Case "EachIndex" '在循环中的个数(从0开始)
                ' intEachIndex is only read here, never changed, so the caller's counter is
                ' unaffected.
                sbCode.Append(intEachIndex.ToString.Trim())
                '以下是在循环中取出一个列得到某个值
            Case "ColumnName" '列名称
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).ColumnName.Trim())
                End If
            Case "DataType" '列数据类型名称
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).DataTypeName)
                End If
            Case "L_DataType" '列VB.Net数据类型
                If lsColumns.Count > 0 Then
                    ' L_DataType and P_DataType map the same integer code through two different
                    ' tables, so one column can be typed for two targets. An unmapped code yields
                    ' an empty string.
                    sbCode.Append(GetDataType(lsColumns.Item(0).DataType, slL_DataType))
                End If
            Case "P_DataType" '列procedure数据类型
                If lsColumns.Count > 0 Then
                    sbCode.Append(GetDataType(lsColumns.Item(0).DataType, slP_DataType))
                End If
            Case "DataLen"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).DataLen.ToString.Trim())
                End If
            Case "ColumnDesc"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).ColumnDesc.Trim())
                End If
            Case "DataPLen"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).DataPLen.ToString.Trim())
                End If
            Case "DataDecLen"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).DataDecLen.ToString.Trim())
                End If
            Case "IdStart"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).IdStart.ToString.Trim())
                End If
            Case "StepLen"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).StepLen.ToString.Trim())
                End If
            Case "DefaultValue"
                If lsColumns.Count > 0 Then
                    ' DefaultValue, Note, ColumnDesc and TableDesc are trimmed before use, so they
                    ' must not be Nothing when their keywords appear in a template.
                    sbCode.Append(lsColumns.Item(0).DefaultValue.Trim())
                End If
            Case "ColumnNote"
                If lsColumns.Count > 0 Then
                    sbCode.Append(lsColumns.Item(0).Note.Trim())
                End If
            Case "ColumnCount"
                sbCode.Append(lsColumns.Count.ToString.Trim())
            Case "KeyColumnCount"
                ' The count keywords tally the flag over the whole list. intCount starts at 0, so
                ' a list with no matching columns gives "0".
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsKey Then
                        intCount += 1
                    End If
                Next
                sbCode.Append(intCount.ToString.Trim())
            Case "IndexColumnCount"
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsIndex Then
                        intCount += 1
                    End If
                Next
                sbCode.Append(intCount.ToString.Trim())
            Case "IdentityColumnCount"
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsIdentity Then
                        intCount += 1
                    End If
                Next
                sbCode.Append(intCount.ToString.Trim())
            Case "KeyColumns"
                ' A comma goes before every name after the first, using the buffer length as the
                ' "first" test, e.g. keys A and C give "A,C".
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsKey Then
                        If sbCode.Length > 0 Then
                            sbCode.Append(",")
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        Else
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        End If
                    End If
                Next
            Case "IndexColumns"
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsIndex Then
                        If sbCode.Length > 0 Then
                            sbCode.Append(",")
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        Else
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        End If
                    End If
                Next
            Case "IdentityColumn"
                For Each modelColumn As ColumnInfo In lsColumns
                    If modelColumn.IsIdentity Then
                        If sbCode.Length > 0 Then
                            sbCode.Append(",")
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        Else
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        End If
                    End If
                Next
            Case "ColumnsList" '所有列
                ' ColumnsList joins all names with commas and no spaces, e.g. "Id,Name,Age".
                For Each modelColumn As ColumnInfo In lsColumns
                    If sbCode.Length > 0 Then
                        sbCode.Append(",")
                        sbCode.Append(modelColumn.ColumnName.Trim())
                    Else
                        sbCode.Append(modelColumn.ColumnName.Trim())
                    End If
                Next
            Case "ColumnsList_NotKey"
                For Each modelColumn As ColumnInfo In lsColumns
                    ' The _Not variants invert the flag test, e.g. key A among A, B and C gives
                    ' "B,C".
                    If Not modelColumn.IsKey Then
                        If sbCode.Length > 0 Then
                            sbCode.Append(",")
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        Else
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        End If
                    End If
                Next
            Case "ColumnsList_NotIdentity"
                For Each modelColumn As ColumnInfo In lsColumns
                    If Not modelColumn.IsIdentity Then
                        If sbCode.Length > 0 Then
                            sbCode.Append(",")
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        Else
                            sbCode.Append(modelColumn.ColumnName.Trim())
                        End If
                    End If
                Next
            Case "ColumnsList_ForeignColumns"
        End Select
        Return sbCode.ToString
    End Function

    '返回转换后的类型
    Public Shared Function GetDataType(ByVal intDataType As Integer, ByVal slDataType As SortedList) As String
        ' Looks up the integer type code in the SortedList and returns the mapped value as text. A
        ' missing code gives an empty string, which Model_VB uses to skip the column.
        Dim strType As String = ""

        ' slDataType must not be Nothing, and its keys are compared with the Integer code passed
        ' in.
        If slDataType.ContainsKey(intDataType) Then
            strType = slDataType(intDataType).ToString
        End If

        Return strType
    End Function
End Class
