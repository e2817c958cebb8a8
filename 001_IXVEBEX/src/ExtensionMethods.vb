Imports System.Runtime.CompilerServices

Public Module ExtensionMethods

    ''' <summary>
    ''' Aggiunge il form ad un controllo, se il flag "fillControlArea" = true espande il controllo all'area del container
    ''' </summary>
    ''' <param name="pForm"></param>
    ''' <param name="pContainerControl"></param>
    ''' <param name="pFillContainerControl"></param>
    ''' <remarks></remarks>
    <Extension()>
    Public Sub AddFormToControl(ByVal pForm As Form, pContainerControl As Control, pFillContainerControl As Boolean)
        ' When the form is already a child of this container, nothing is changed, so repeated
        ' calls do not re-add it or reapply the border and dock settings.
        If Not pContainerControl.Controls.Contains(pForm) Then
            ' Windows Forms refuses to add a top-level form to another control's Controls
            ' collection, so TopLevel must be cleared before the Add below.
            pForm.TopLevel = False
            ' An embedded form is never opened with Show, so it is made visible here or it would
            ' stay hidden inside the container.
            pForm.Visible = True
            If pFillContainerControl = True Then
                ' Removing the border and docking to Fill makes the form's client area cover the
                ' container's whole client area instead of showing as a framed child window.
                pForm.FormBorderStyle = FormBorderStyle.None
                pForm.Dock = DockStyle.Fill
            End If
            pContainerControl.Controls.Add(pForm)
        End If
    End Sub

    ''' <summary>
    ''' Simula il metodo binarySearch della classe List.
    ''' Fornendo come parametri di ricerca un valore di DA ed A (DA <= A), restituisce i due indici della collezione List(T) to bealigned.
    ''' Se non vi sono elementi compresi fra DA e a gli indici per DA A restituiti sono -1
    ''' </summary>
    ''' <typeparam name="T">elemento della collezione</typeparam>
    ''' <param name="pList">collezione su cui cercare</param>
    ''' <param name="pDa">Valore DA </param>
    ''' <param name="pA">Valore A</param>
    ''' <param name="pComparer">Mappa come confrontare gli elementi della collezione fra loro</param>
    ''' <param name="pRETidxDa">Indice posizione per DA</param>
    ''' <param name="pRETidxA">Indice Posizione per A</param>
    ''' <remarks>
    ''' Gli elementi della collezione devono essere in ordine.
    ''' Gli indici delle posisizioni trovate sono compresi nella ricerca
    ''' </remarks>
    <Extension>
    Public Sub BinarySearchBetween(Of T)(pList As List(Of T), pDa As T, pA As T, pComparer As IComparer(Of T), ByRef pRETidxDa As Integer, ByRef pRETidxA As Integer)

        ' Both outputs are set to -1 first, so a caller sees -1, -1 whether the method returns
        ' without a match or throws the check below.
        pRETidxDa = -1
        pRETidxA = -1

        ' Da equal to A is allowed and selects only the elements equal to that value. The list
        ' must already be sorted by the same comparer, or List.BinarySearch gives undefined
        ' positions.
        If pComparer.Compare(pDa, pA) > 0 Then
            Throw New Exception("Errore confronto: DA deve essere <= di A, DA = " & pDa.ToString & "  A = " & pA.ToString)
        End If


        Dim DaTrovato As Integer, ATrovato As Integer


        Dim idx As Integer

        'cerco Da
        idx = pList.BinarySearch(pDa, pComparer)
        If idx >= 0 Then
            ' List.BinarySearch may return any one of several equal elements. Walking left reaches
            ' the first of them, so duplicates at the lower bound are included. For example, in
            ' {10,20,20,20,30} with Da=20, a hit at 2 moves to 1.
            Do While idx > 0 AndAlso pComparer.Compare(pList(idx - 1), pDa) = 0
                idx -= 1
            Loop
            DaTrovato = idx
        Else
            ' A negative result is the bitwise complement of the index of the first element
            ' greater than Da. That element is the lowest one inside the range. Example:
            ' {0,10,…,100} with Da=25 gives Not(-4) = 3, the index of 30.
            idx = Not (idx)
            ' An insertion point equal to Count means every element is below Da, so nothing can
            ' fall in the range. An empty list also lands here, because its insertion point 0 is
            ' greater than Count-1 = -1.
            If idx > pList.Count - 1 Then
                idx = -1
            End If
            DaTrovato = idx
        End If


        '--------------------------------------------
        'cerco a
        idx = pList.BinarySearch(pA, pComparer)
        If idx >= 0 Then
            ' This is the mirror of the Da walk: it moves right to the last element equal to A, so
            ' duplicates at the upper bound are included.
            Do While idx < pList.Count - 1 AndAlso pComparer.Compare(pList(idx + 1), pA) = 0
                idx += 1
            Loop
            ATrovato = idx
        Else
            idx = Not (idx)
            ' The insertion point minus one is the last element smaller than A. Example: A=65 in
            ' {0,10,…,100} gives 7-1 = 6, the index of 60. When A is below every element, the
            ' result is -1.
            idx = CInt(idx - 1)
            ATrovato = idx
        End If

        ' All three checks collapse any empty result to -1, -1. This way the caller only needs to
        ' test one index.
        If DaTrovato < 0 Then
            DaTrovato = -1
            ATrovato = -1
        End If
        If ATrovato < 0 Then
            DaTrovato = -1
            ATrovato = -1
        End If
        ' This happens when no element lies between the bounds even though both searches found
        ' positions. Example: {0,100} with 25..65 gives Da=1 and A=0.
        If DaTrovato > ATrovato Then
            DaTrovato = -1
            ATrovato = -1
        End If

        pRETidxDa = DaTrovato
        pRETidxA = ATrovato
    End Sub

    ''' <summary>
    ''' This routine runs the search on sorted lists of 11, 3, 2, 1 and 0 elements, each with the
    ''' same eight ranges: inside, touching the ends, wider than the list, and entirely above or
    ''' below it. Every call overwrites DaTrovato and ATrovato, and nothing compares them to
    ''' expected values.
    ''' </summary>
    Private Sub BinarySearchBetween_TEST()
        Try
            Dim myComparer As New ComparerLong_TestClass
            Dim ATrovato As Integer = 0
            Dim DaTrovato As Integer = 0

            Dim lst_a_pos As New List(Of Long) From {0, 10, 20, 70, 80, 90, 100, 30, 40, 50, 60}
            ' The literal list is out of order, and sorting with the same comparer meets the
            ' search's sorted-input precondition. It gives {0,10,20,…,100}.
            lst_a_pos.Sort(myComparer)
            ' Expected result: 3 and 6, the indices of 30 and 60.
            BinarySearchBetween(lst_a_pos, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos, 40, 80, myComparer, DaTrovato, ATrovato)
            ' The bounds equal the first and last elements, and since the search includes equal
            ' elements the result is 0 and 10.
            BinarySearchBetween(lst_a_pos, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos, -100, 1000, myComparer, DaTrovato, ATrovato)
            ' The range lies wholly above the list. Da has no index, so both outputs are -1.
            BinarySearchBetween(lst_a_pos, 200, 1000, myComparer, DaTrovato, ATrovato)
            ' The range lies wholly below the list. A becomes -1, so both outputs are -1.
            BinarySearchBetween(lst_a_pos, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos1 As New List(Of Long) From {0, 50, 100}
            lst_a_pos1.Sort(myComparer)
            ' Only 50 lies between 25 and 65, so both indices are 1.
            BinarySearchBetween(lst_a_pos1, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos1, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos2 As New List(Of Long) From {50, 100}
            lst_a_pos2.Sort(myComparer)
            BinarySearchBetween(lst_a_pos2, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos2, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos3 As New List(Of Long) From {0, 100}
            lst_a_pos3.Sort(myComparer)
            ' No element lies between 25 and 65. Da resolves to 1 and A to 0, and the Da > A rule
            ' yields -1, -1.
            BinarySearchBetween(lst_a_pos3, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos3, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos4 As New List(Of Long) From {0, 50}
            lst_a_pos4.Sort(myComparer)
            BinarySearchBetween(lst_a_pos4, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos4, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos5 As New List(Of Long) From {0}
            lst_a_pos5.Sort(myComparer)
            ' Every element is below 25, so Da's insertion point is past the end and both outputs
            ' are -1.
            BinarySearchBetween(lst_a_pos5, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos5, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos6 As New List(Of Long) From {50}
            lst_a_pos6.Sort(myComparer)
            BinarySearchBetween(lst_a_pos6, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos6, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos7 As New List(Of Long) From {100}
            lst_a_pos7.Sort(myComparer)
            BinarySearchBetween(lst_a_pos7, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos7, -1000, -200, myComparer, DaTrovato, ATrovato)

            Dim lst_a_pos8 As New List(Of Long)
            lst_a_pos8.Sort(myComparer)
            ' On an empty list every range yields -1, -1 through the insertion-point-past-end
            ' check.
            BinarySearchBetween(lst_a_pos8, 25, 65, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, 40, 80, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, 0, 100, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, 1, 99, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, -1, 101, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, -100, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, 200, 1000, myComparer, DaTrovato, ATrovato)
            BinarySearchBetween(lst_a_pos8, -1000, -200, myComparer, DaTrovato, ATrovato)


            Trace.WriteLine("")
        Catch ex As Exception
            ' This also catches the exception raised when a range has Da greater than A, and hands
            ' it to the common logger instead of rethrowing.
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub

    Private Class ComparerLong_TestClass
        Inherits System.Collections.Generic.Comparer(Of Long)
        ''' <summary>
        ''' Orders two Long values by the sign of their difference cast to Integer. For example,
        ''' Compare(25, 30) returns -5, so 25 sorts before 30.
        ''' </summary>
        Public Overrides Function Compare(x As Long, y As Long) As Integer
            Return CInt(x - y)
        End Function
    End Class

End Module
