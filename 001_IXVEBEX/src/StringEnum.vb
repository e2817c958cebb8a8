' Gives a derived class string-valued enum behaviour: every public constant String field on the
' derived type and on its base types up to StringEnum becomes an allowed value, compared
' case-insensitively. GetNamesValuesArrayPair reflects over the runtime type once and caches the
' names, values, lower-cased values and a lower-cased value-to-description table in a shared,
' locked Hashtable. Every other member reads through that cache. Descriptions default to the value
' in angle brackets until an override of DefineValuesDescription calls SetValueDescription.
' Because the cache is shared per type, a description set through one instance is seen by every
' instance of that type. GetDataTable and JoinMultipleStringEnum turn the values into two-column
' tables for binding.
Option Compare Text

Imports System.Reflection

Public MustInherit Class StringEnum

#Region " ----------------------- CORE "

	''' <summary>
	''' Holds the current value; it starts empty and stays so until the setter accepts a listed
	''' value, so an unassigned instance reports "" even when "" is not a listed value.
	''' </summary>
	Private mValue As String = ""

	Protected Sub New()
	End Sub

	Public Property Value() As String
		Set
			' Under Option Compare Text this comparison ignores case, so assigning "ABC" when the
			' value is "abc" does nothing and keeps the existing casing; only a real change is
			' checked against ExistValue.
			If value <> mValue Then
				If Not ExistValue(value) Then Throw New Exception("Si è tentato di assegnare ad una StringEnum in valore non valido. StringEnum.Type = " & Me.GetType.FullName & "  StringEnum.CurrentValue = " & mValue & "  NewValue = " & value)
				mValue = value
			End If
		End Set
		Get
			Return mValue
		End Get
	End Property

	' Indica se Un determinato valore fa parte o no dell'enum
	Public Function ExistValue(ByVal pValue As String) As Boolean
		' Lookup goes through the lower-cased keys built in GetNamesValuesArrayPair, so "Red" and
		' "RED" both match a constant "red"; a Nothing argument fails at ToLower.
		Return Me.GetNamesValuesArrayPair.LowerValuesToDescriptionHashTable.ContainsKey(pValue.ToLower)
	End Function

	' Lancia eccezione se non è prevsto il valore passato
	Public Sub ThrowExceptionOnInvalidValue(ByVal pValue As String)
		If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di utilizzare un valore non previsto in questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue)
	End Sub

	' Lancia eccezione se non è prevsto il valore passato
	Public Sub ThrowExceptionOnInvalidValue(ByVal pValue As String, ByVal pIgnoreEmptyString As Boolean)
		' With pIgnoreEmptyString set, an empty string, and Nothing, which Visual Basic compares
		' equal to "", passes without a check; otherwise it must be a listed value like any other.
		If pIgnoreEmptyString Then
			If pValue <> "" AndAlso pValue <> String.Empty Then
				If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di utilizzare un valore non previsto in questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue)
			End If
		Else
			If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di utilizzare un valore non previsto in questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue)
		End If
	End Sub

	' HASHTABLE

	Public Function GetDescription(ByVal pValue As String) As String
		If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di recuperare la descrizione di un valore non previsto in questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue)
		' The key is the lower-cased value, matching how the table is filled, so the description
		' is found whatever casing the caller used.
		Return GetNamesValuesArrayPair.LowerValuesToDescriptionHashTable(pValue.ToLower)
	End Function

	''' <summary>
	''' Non-throwing variant: for example, GetDescription("x", "?") yields "?" when "x" is not
	''' listed.
	''' </summary>
	Public Function GetDescription(ByVal pValue As String, ByVal pReturnStringIfValueNotFound As String) As String
		If Not ExistValue(pValue) Then
			Return pReturnStringIfValueNotFound
		Else
			Return GetNamesValuesArrayPair.LowerValuesToDescriptionHashTable(pValue.ToLower)
		End If
	End Function

	' ARRAY

	Public Function GetValueIndex(ByVal pValue As String) As Integer
		If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di recuperare l'index di un valore non previsto in questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue)
		' ValuesTOLOWER is built in the same order as Values, so the index matches the value's
		' position in GetValues; the check above means it is never -1.
		Return System.Array.IndexOf(Of String)(GetNamesValuesArrayPair.ValuesTOLOWER, pValue.ToLower)
	End Function

	' Restituisce IN ORDINE le values di tutte le voci della StringEnum
	Public Function GetValues() As String()
		' Returns a copy, so callers cannot reorder or overwrite the cached array shared by every
		' instance of the type.
		Return Me.GetNamesValuesArrayPair().GetValuesCopy()
	End Function

	Public Function GetHashTable() As System.Collections.Hashtable
		' The clone is a separate table keyed by lower-cased values, so adding or removing entries
		' in it leaves the cached descriptions untouched.
		Return Me.GetNamesValuesArrayPair().GetLowerValuesToDescriptionHashTableCopy()
	End Function

#End Region

#Region " ----------------------- DESCRIZIONI "

	''' <summary>
	''' Hook called once per runtime type, right after its cache entry is stored; an override can
	''' call SetValueDescription for each value, and any value not set keeps its "&lt;value&gt;"
	''' default.
	''' </summary>
	Public Overridable Sub DefineValuesDescription()
	End Sub

	Public Sub SetValueDescription(ByVal pValue As String, ByVal pDescription As String)
		If Not ExistValue(pValue) Then Throw New Exception("Si è tentato di assegnare una descrizione ad un valore non previsto per questa StringEnum. StringEnum.Type = " & Me.GetType.FullName & "  Value = " & pValue & "  Description = " & pDescription)
		' Writes into the shared per-type table, so the new description is seen by all instances
		' of this type from now on.
		GetNamesValuesArrayPair.LowerValuesToDescriptionHashTable(pValue.ToLower) = pDescription
	End Sub

#End Region

#Region " ----------------------- DATATABLE "

	Public Function GetDataTable() As DataTable
		Return GetDataTable(False)
	End Function

	''' <summary>
	''' Builds a fresh table on each call; the optional extra row comes first, for example
	''' GetDataTable(True) puts "" with "(Tutti)" ahead of the listed values.
	''' </summary>
	Public Function GetDataTable(ByVal pAddExtraRow As Boolean, Optional ByVal pExtraRowValue As String = "", Optional ByVal pExtraRowDescription As String = "(Tutti)") As DataTable
		Dim dt As New DataTable
		dt.Columns.Add(dtValueCol, GetType(String))
		dt.Columns.Add(dtDescriptionCol, GetType(String))
		Dim dr As DataRow

		If pAddExtraRow Then
			dr = dt.NewRow
			dr(0) = pExtraRowValue
			dr(1) = pExtraRowDescription
			dt.Rows.Add(dr)
			' AcceptChanges leaves each row Unchanged, so the returned table reports no pending
			' additions.
			dr.AcceptChanges()
		End If

		' Rows follow the cached value order, using the original casing for ValueMember and the
		' description found by the lower-cased key.
		For Each s As String In GetNamesValuesArrayPair.Values
			dr = dt.NewRow
			dr(0) = s
			dr(1) = GetNamesValuesArrayPair.LowerValuesToDescriptionHashTable(s.ToLower)
			dt.Rows.Add(dr)
			dr.AcceptChanges()
		Next
		dt.AcceptChanges()
		Return dt
	End Function

	''' <summary>
	''' Both GetDataTable and JoinMultipleStringEnum name their columns through these two
	''' properties, so binding code can use them instead of literal names.
	''' </summary>
	Public Shared ReadOnly Property dtValueCol() As String
		Get
			Return "ValueMember"
		End Get
	End Property

	Public Shared ReadOnly Property dtDescriptionCol() As String
		Get
			Return "DisplayMember"
		End Get
	End Property

	''' <summary>
	''' The first enum that lists a value supplies its description and later duplicates are dropped;
	''' the Hashtable key check is case-sensitive, so "A" and "a" from different enums both appear.
	''' </summary>
	Public Shared Function JoinMultipleStringEnum(ByVal ParamArray pStringEnums() As StringEnum) As DataTable
		' Uso una tabella hash per eliminare le value uguali
		Dim ht As New System.Collections.Hashtable

		For Each se As StringEnum In pStringEnums
			Dim dt As DataTable = se.GetDataTable()
			For Each dr As DataRow In dt.Rows
				If Not ht.ContainsKey(dr(0).ToString) Then
					ht.Add(dr(0).ToString, dr(1).ToString)
				End If
			Next
		Next

		' Creo la tabella finale
		Dim Result As DataTable = New DataTable
		Result.Columns.Add(dtValueCol, GetType(String))
		Result.Columns.Add(dtDescriptionCol, GetType(String))

		' Hashtable key order is not defined, so rows are added in no particular order; only
		' DefaultView is sorted by description, while Result.Rows keeps insertion order.
		For Each StringValue As String In ht.Keys
			Dim NewRow As DataRow = Result.NewRow
			NewRow(0) = StringValue
			NewRow(1) = ht(StringValue)
			Result.Rows.Add(NewRow)
			NewRow.AcceptChanges()
		Next

		Result.AcceptChanges()
		Result.DefaultView.Sort = dtDescriptionCol

		Return Result
	End Function

#End Region

#Region " ----------------------- CUORE "

	''' <summary>
	''' Per-type cache entry: Names and Values are parallel arrays, ValuesTOLOWER mirrors Values in
	''' lower case, and the table maps each lower-cased value to its description.
	''' </summary>
	Private Class NamesValuesArrayPair
		Public Names As String()
		Public Values As String()
		Public ValuesTOLOWER As String()
		Public LowerValuesToDescriptionHashTable As System.Collections.Hashtable = New System.Collections.Hashtable()

		Public Function GetNamesCopy() As String()
			Dim Result As String() = New String(Names.Length - 1) {}
			System.Array.Copy(Names, Result, Names.Length)
			Return Result
		End Function

		Public Function GetValuesCopy() As String()
			Dim Result As String() = New String(Values.Length - 1) {}
			System.Array.Copy(Values, Result, Values.Length)
			Return Result
		End Function

		Public Function GetLowerValuesToDescriptionHashTableCopy() As System.Collections.Hashtable
			Return CType(LowerValuesToDescriptionHashTable.Clone, System.Collections.Hashtable)
		End Function
	End Class

	''' <summary>
	''' Shared across all StringEnum subclasses, keyed by runtime Type, and only read or written
	''' inside the lock below.
	''' </summary>
	Private Shared mNamesValuesArrayPairCache As New System.Collections.Hashtable()
	Private Shared mNamesValuesArrayPairCache_LockObject As New Object()

	Private Function GetNamesValuesArrayPair() As NamesValuesArrayPair
		' Uso il Type come chiave per il caching
		' Il caching Thread Safe evita la ricerca e l'alocazione di oggetti ogni qualvolta sia richiesto l'utilizzo dell'enum

		Dim objLock As Object = mNamesValuesArrayPairCache_LockObject
		' Monitor locks are re-entrant on the same thread, which matters because
		' DefineValuesDescription can call back into this method through SetValueDescription.
		SyncLock (objLock)
			If mNamesValuesArrayPairCache.ContainsKey(Me.GetType) Then
				Return CType(mNamesValuesArrayPairCache(Me.GetType), NamesValuesArrayPair)
			Else
				Dim NewPair As New NamesValuesArrayPair
				NewPair.Names = GetAllNamesInternal()
				NewPair.Values = GetAllValuesInternal()

				' Each value is lower-cased once here; two values differing only in case make
				' Hashtable.Add throw an ArgumentException before the pair is cached.
				ReDim NewPair.ValuesTOLOWER(NewPair.Values.Length - 1)
				For i = 0 To NewPair.Values.Length - 1
					Dim sValue As String = NewPair.Values(i)
					NewPair.ValuesTOLOWER(i) = NewPair.Values(i).ToLower
					NewPair.LowerValuesToDescriptionHashTable.Add(sValue.ToLower, "<" & sValue & ">")
				Next i
				' The entry is cached before DefineValuesDescription runs, so a re-entrant call
				' from SetValueDescription finds it instead of building a second pair.
				mNamesValuesArrayPairCache.Add(Me.GetType, NewPair)
				DefineValuesDescription()
				Return NewPair
			End If
		End SyncLock

	End Function

	Private Function GetAllValuesInternal() As String()
		Dim Result As String() = Nothing
		Dim v As List(Of String) = New List(Of String)

		' Aggiungo all'array i nomi della classe derivata e quelli delle classi base fino a stringenum
		Dim t As Type = Me.GetType
		' Walks from the runtime type up to StringEnum, so for C inheriting B inheriting
		' StringEnum the order is C's constants, then B's, then StringEnum's.
		Do While t IsNot GetType(StringEnum)
			' Metto all'inizio dell'array i nomi derivati della classe
			v.AddRange(GetValuesInternal(t))
			t = t.BaseType
		Loop

		' Ora aggiungo quelli lo stringenum base
		v.AddRange(GetValuesInternal(GetType(StringEnum)))

		ReDim Result(v.Count - 1)
		v.CopyTo(Result)

		Return Result

	End Function

	Private Function GetAllNamesInternal() As String()
		Dim Result As String() = Nothing
		Dim lst As List(Of String) = New List(Of String)

		' Aggiungo all'array i nomi della classe derivata e quelli delle classi base fino a stringenum
		Dim t As Type = Me.GetType
		' Uses the same walk as GetAllValuesInternal, so Names(i) and Values(i) describe the same
		' constant.
		Do While t IsNot GetType(StringEnum)
			' Metto all'inizio dell'array i nomi derivati della classe
			lst.AddRange(GetNamesInternal(t))
			t = t.BaseType
		Loop

		' Ora aggiungo quelli lo stringenum base
		lst.AddRange(GetNamesInternal(GetType(StringEnum)))

		ReDim Result(lst.Count - 1)
		lst.CopyTo(Result)

		Return Result

	End Function

	Private Shared Function GetValuesInternal(ByVal pType As Type) As List(Of String)
		Dim Result As List(Of String) = New List(Of String)
		Dim val As String

		Dim fields As FieldInfo() = pType.GetFields()
		For Each field As FieldInfo In fields
			' Only Const String fields qualify; GetFields without flags returns no inherited
			' static fields, so each type in the walk contributes only its own constants and none
			' is counted twice.
			If field.IsLiteral AndAlso field.IsPublic AndAlso field.IsStatic AndAlso field.FieldType Is GetType(String) Then
				' Constants are static, so GetValue needs no instance.
				val = CType(field.GetValue(Nothing), String)
				Result.Add(val)
			End If
		Next
		Return Result
	End Function

	Private Shared Function GetNamesInternal(ByVal pType As Type) As List(Of String)
		Dim Result As List(Of String) = New List(Of String)

		Dim fields As FieldInfo() = pType.GetFields()
		For Each field As FieldInfo In fields
			If field.IsLiteral AndAlso field.IsPublic AndAlso field.IsStatic AndAlso field.FieldType Is GetType(String) Then
				Result.Add(field.Name)
			End If
		Next

		Return Result
	End Function

#End Region

End Class
