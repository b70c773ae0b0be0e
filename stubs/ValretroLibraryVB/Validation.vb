' Stand-in for the maker's library ValretroLibraryVB (input checks), which can't be had here.
Namespace ValretroLibraryVB

    Public Enum Severity
        Red
        Yellow
    End Enum

    Public Class CustomErrorType
        Public Delegate Function EditDelegate() As Boolean
        Public Property Severity As Severity
        Public Property ValidationMessage As String
        Public Property Source As Object
        Public Property Edit As EditDelegate
        Public Property GlobalValidation As Boolean = True
    End Class

    Public Module ValidationClass
        Public Property AllErrors As New List(Of CustomErrorType)
        Public Property SearchedClasses As New List(Of String)
        Public Property SearchedClassCounter As Integer
        Public Property NoParentCounter As Integer

        Public Sub ValidateMaster(parts As IValidation())
            AllErrors = New List(Of CustomErrorType)
            SearchedClasses = New List(Of String)
            NoParentCounter = 0
            For Each part In parts
                AllErrors.AddRange(part.Validate)
            Next
            SearchedClassCounter = SearchedClasses.Count
        End Sub

        Private Function [Error](severity As Severity, message As String, source As Object, edit As CustomErrorType.EditDelegate) As CustomErrorType
            Return New CustomErrorType With {.Severity = severity, .ValidationMessage = message, .Source = source, .Edit = edit}
        End Function

        ''' <summary>The stack's global errors (red) and warnings (yellow).</summary>
        Friend Function ValidateStack(stack As ClsStackSys) As List(Of CustomErrorType)
            Dim errors As New List(Of CustomErrorType)
            Dim r = stack.Riser
            SearchedClasses.Add(stack.GetType.Name)
            If r Is Nothing Then Return errors
            If Not r.RisMatls.HasItems Then errors.Add([Error](Severity.Red, "No material has been entered.", r.RisMatls, AddressOf r.RisMatls.Edit))
            If Not r.Dims.IsComplete Then errors.Add([Error](Severity.Red, "The stack geometry is incomplete.", r.Dims, AddressOf r.Dims.Edit))
            For Each p In r.GetType.GetProperties.Where(Function(x) x.CanWrite)
                Dim value = p.GetValue(r)
                If value Is Nothing Then Continue For
                SearchedClasses.Add(value.GetType.Name)
                If TypeOf value Is IParent AndAlso CType(value, IParent).Parent Is Nothing Then NoParentCounter += 1
                Dim edit = value.GetType.GetMethod("Edit", Type.EmptyTypes)
                Dim isError = value.GetType.GetProperty("IsError")
                If isError IsNot Nothing AndAlso CBool(isError.GetValue(value)) Then
                    errors.Add([Error](Severity.Yellow, $"{CType(value, IUserInput).Title} has an incomplete row.", value, Function() CBool(edit.Invoke(value, Nothing))))
                End If
            Next
            If GlobalVars.IsLiftAnalysis AndAlso Not GlobalVars.DisableLiftValidation AndAlso stack.Lift.Lift_Lug_Elev = stack.Lift.Tail_Lug_Elev Then
                errors.Add([Error](Severity.Red, "The lift and tail lugs must be at different elevations.", stack.Lift, AddressOf stack.Lift.Edit))
            End If
            Return errors
        End Function
    End Module

End Namespace
