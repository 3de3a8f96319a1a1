' Stand-in for the program's shared infrastructure library (TALMEBEX.Infrastructure.Library): the
' base of the entity translators and the validation result that the modules make. Only what the
' module calls.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.Services

Namespace TALMEBEX.Infrastructure.Library

    ''' <summary>
    ''' A validation result whose message is an error id and whose targets fill that error's text.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Private ReadOnly _parameters As Object()

        Public Sub New(ByVal targets As List(Of String), ByVal message As String, ByVal target As Object, ByVal key As String, ByVal tag As String, ByVal validator As Validator)
            MyBase.New(message, target, key, tag, validator)
            _parameters = targets.Cast(Of Object)().ToArray()
        End Sub

        ''' <summary>The values for the error message's template.</summary>
        Public ReadOnly Property Parameters() As Object()
            Get
                Return _parameters
            End Get
        End Property
    End Class

End Namespace

Namespace TALMEBEX.Infrastructure.Library.EntityTranslators

    ''' <summary>
    ''' Maps one business entity type and one service type, in both directions.
    ''' </summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)
        Implements IEntityTranslator

        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusinessEntity) AndAlso sourceType Is GetType(TServiceEntity)) OrElse _
                (targetType Is GetType(TServiceEntity) AndAlso sourceType Is GetType(TBusinessEntity))
        End Function

        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusinessEntity) Then Return ServiceToBusiness(service, CType(source, TServiceEntity))
            Return BusinessToService(service, CType(source, TBusinessEntity))
        End Function

        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusinessEntity) As TServiceEntity

        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TServiceEntity) As TBusinessEntity
    End Class

End Namespace
