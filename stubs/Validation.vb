' Stand-in for the enterprise library's validation block
' (Microsoft.Practices.EnterpriseLibrary.Validation): Validate runs the self-validation methods
' that the target's type declares. Only what the module calls.
Imports System.Reflection

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    Public NotInheritable Class Validation
        Private Sub New()
        End Sub

        ''' <summary>Runs every SelfValidation method of the target with one result list.</summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults
            ' Runs every method marked SelfValidation, private ones included, and nothing else;
            ' the real block also applies the type's validator attributes and configuration, and
            ' it calls self-validation methods only on types marked HasSelfValidation.
            For Each method As MethodInfo In target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If method.IsDefined(GetType(SelfValidationAttribute), True) Then method.Invoke(target, New Object() {results})
            Next
            Return results
        End Function
    End Class

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class SelfValidationAttribute
        Inherits Attribute
    End Class

    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetNonGenericEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _results.GetEnumerator()
        End Function
    End Class

    Public Class ValidationResult
        Private ReadOnly _message As String
        Private ReadOnly _target As Object
        Private ReadOnly _key As String
        Private ReadOnly _tag As String
        Private ReadOnly _validator As Validator

        Public Sub New(ByVal message As String, ByVal target As Object, ByVal key As String, ByVal tag As String, ByVal validator As Validator)
            _message = message
            _target = target
            _key = key
            _tag = tag
            _validator = validator
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

        Public ReadOnly Property Target() As Object
            Get
                Return _target
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return _key
            End Get
        End Property

        Public ReadOnly Property Tag() As String
            Get
                Return _tag
            End Get
        End Property

        Public ReadOnly Property Validator() As Validator
            Get
                Return _validator
            End Get
        End Property
    End Class

    ''' <summary>The base of a validator; results name the one that made them.</summary>
    Public MustInherit Class Validator
    End Class

End Namespace
