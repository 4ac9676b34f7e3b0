''' <summary>
''' Keeps the positions of lateral restraints along a member as x coordinates, with nbRestraints as
''' their count. AddRestraints raises the count up to NBRESTMAX and RemoveRestraints lowers it down
''' to 2. Both then respace the positions evenly from 0 to the last stored x, so they need at least
''' one position already in the list. The Length constructor supplies one; the parameterless
''' constructor leaves the list empty.
''' </summary>
Public Class cls_LateralRestraints
    Public IsContinue As Boolean
    Public Const NBRESTMAX As Int16 = 11
    Public nbRestraints As Integer
    Public xSections As List(Of Double)

    Public Sub New()
        'restreintes discrets et positions =0
        Me.IsContinue = False
        Me.nbRestraints = 0
        Me.xSections = New List(Of Double)
    End Sub
    Public Sub New(ByVal Length As Double)
        'restreintes discrets aux extrémités=0
        Me.IsContinue = False
        Me.nbRestraints = 0
        Me.xSections = New List(Of Double)
        Me.IsContinue = False
        Me.xSections.Clear()
        Me.xSections.Add(0)
        Me.xSections.Add(Length)
        Me.nbRestraints = 2
    End Sub
    Public Sub New(ByVal MyRestraints As cls_LateralRestraints)
        'restreintes discrets et positions =0
        Me.IsContinue = False
        Me.nbRestraints = 0
        Me.xSections = New List(Of Double)
        'réaffectation des propriétés
        Me.IsContinue = MyRestraints.IsContinue
        Me.nbRestraints = MyRestraints.nbRestraints
        Me.xSections.Clear()
        For i As Integer = 0 To MyRestraints.xSections.Count - 1
            Me.xSections.Add(MyRestraints.xSections(i))
        Next
    End Sub
    Public Sub AddRestraints()
        If Me.nbRestraints >= NBRESTMAX Then Exit Sub
        Me.nbRestraints += 1
        Me.UniformiseDistances()
    End Sub
    Public Sub RemoveRestraints()
        If Me.nbRestraints <= 2 Then Exit Sub
        Me.nbRestraints -= 1
        Me.UniformiseDistances()
    End Sub
    ''' <summary>
    ''' Removes one position by index without respacing the others. It is not held to the minimum of
    ''' 2.
    ''' </summary>
    Public Sub RemoveRestraints(ByVal indRestraints As Integer)
        Me.nbRestraints -= 1
        Me.xSections.RemoveAt(indRestraints)
    End Sub
    ''' <summary>
    ''' Takes the last stored x as the length. For example, a length of 6 with nbRestraints = 4
    ''' gives i*6/3, that is 0, 2, 4 and 6.
    ''' </summary>
    Public Sub UniformiseDistances()
        Dim Length As Double
        Length = Me.xSections(Me.xSections.Count - 1)
        Me.xSections.Clear()
        For i As Integer = 0 To Me.nbRestraints - 1
            Me.xSections.Add(i * Length / (Me.nbRestraints - 1))
        Next
    End Sub
End Class
