Option Strict On
Option Explicit On


Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Context over the ImpactPro model. Its views are read through the entity sets.
''' </summary>
Public Class Ipro71Entities
    Inherits DbContext

    ''' <summary>
    ''' Takes its connection string from the configuration entry named Ipro71Entities rather than
    ''' from a literal string.
    ''' </summary>
    Public Sub New()
        MyBase.New("name=Ipro71Entities")
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Throwing here means the model must come from the mapping tied to that connection string;
        ' building it from the classes by convention fails at the context's first use.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property v_MemberClinicalProfile_ImpactPro() As DbSet(Of v_MemberClinicalProfile_ImpactPro)
    Public Overridable Property v_MemberClinicalProfile_MedCon() As DbSet(Of v_MemberClinicalProfile_MedCon)
    Public Overridable Property v_MemberClinicalProfile_Utilization() As DbSet(Of v_MemberClinicalProfile_Utilization)
    Public Overridable Property v_MemberClinicalProfile_ARV() As DbSet(Of v_MemberClinicalProfile_ARV)

End Class
