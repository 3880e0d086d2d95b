''' <summary>
''' The analysis part of Data: the Set and SubSet definitions of the processing channels and the
''' counting frame decide each cell's ValSet and ValSubSet.
''' </summary>
Partial Public Class Data

    ''' <summary>
    ''' Compiles every channel's DefSet and DefSubSet with Flee over the cell's measures (Area,
    ''' Perimeter, Circularity, MGV, MGVp90, MGVbg, VolF, VolZ, all Single), then sets each cell's
    ''' ValSet (Set definition empty or true, and centre inside the counting frame of its FOV) and
    ''' ValSubSet (in the Set, and SubSet definition given and true). Returns "" or, when Flee
    ''' rejects an expression, the channel name and Flee's message; then no cell is changed.
    ''' </summary>
    Public Function ApplyDefinitions() As String
        Dim context As New ExpressionContext
        Dim v As VariableCollection = context.Variables
        For Each name As String In {"Area", "Perimeter", "Circularity", "MGV", "MGVp90", "MGVbg", "VolF", "VolZ"}
            v(name) = 0.0F
        Next

        ' Nothing stands for an empty definition.
        Dim eSet(lCHN.Count - 1) As IGenericExpression(Of Boolean)
        Dim eSubSet(lCHN.Count - 1) As IGenericExpression(Of Boolean)
        For ic As Integer = 0 To lCHN.Count - 1
            Try
                If lCHN(ic).DefSet.Trim <> "" Then eSet(ic) = context.CompileGeneric(Of Boolean)(lCHN(ic).DefSet)
                If lCHN(ic).DefSubSet.Trim <> "" Then eSubSet(ic) = context.CompileGeneric(Of Boolean)(lCHN(ic).DefSubSet)
            Catch ex As ExpressionCompileException
                Return lCHN(ic).UsrName + ": " + ex.Message
            End Try
        Next

        For Each c As CELL In lCELL
            v("Area") = c.AreaOC
            v("Perimeter") = c.PerimeterOC
            v("Circularity") = c.Circularity
            v("MGV") = c.MGV
            v("MGVp90") = c.MGV10max
            v("MGVbg") = c.MGVbg
            v("VolF") = c.VolFpx
            v("VolZ") = c.VolZpx
            Dim f As FOV = lFOV(c.FOVID_fk)
            Dim inCF As Boolean = c.X >= CF_offset_Left AndAlso c.X < f.ImgWidth - CF_offset_Right AndAlso
                                  c.Y >= CF_offset_Top AndAlso c.Y < f.ImgHeight - CF_offset_Bottom
            c.ValSet = inCF AndAlso (eSet(c.CHNID_fk) Is Nothing OrElse eSet(c.CHNID_fk).Evaluate())
            c.ValSubSet = c.ValSet AndAlso eSubSet(c.CHNID_fk) IsNot Nothing AndAlso eSubSet(c.CHNID_fk).Evaluate()
        Next
        Return ""
    End Function

End Class
