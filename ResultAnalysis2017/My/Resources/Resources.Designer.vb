Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ResultAnalysis2017.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property at3600() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("at3600", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property CHECKMRK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECKMRK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Database() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Database", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property db() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("db", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property DRU2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRU2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property export() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Zeichenfolge.
        '</summary>
        Friend ReadOnly Property Kopf() As String
            Get
                Return ResourceManager.GetString("Kopf", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '</summary>
        Friend ReadOnly Property MK3_Seitenbeschreibungssprache() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MK3_Seitenbeschreibungssprache", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Pdf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pdf", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property seitena() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("seitena", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Zeichenfolge.
        '</summary>
        Friend ReadOnly Property sprache() As String
            Get
                Return ResourceManager.GetString("sprache", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property sql2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sql2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property TUER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TUER", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Sucht eine lokalisierte Zeichenfolge.
        '</summary>
        Friend ReadOnly Property Vorlage1() As String
            Get
                Return ResourceManager.GetString("Vorlage1", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
