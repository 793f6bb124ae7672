' Defines a memberless attribute, so only its presence carries any meaning.
Namespace FenlaRen.NineRays.Decompiler
''' <summary>
''' Restricts use to assemblies and classes, at most once per target.
''' </summary>
<AttributeUsageAttribute(AttributeTargets.Assembly Or AttributeTargets.Class)> _
Public Class NotDecompile
    Inherits Attribute
End Class
End Namespace
