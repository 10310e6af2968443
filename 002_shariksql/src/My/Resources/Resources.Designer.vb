Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("sharik_sql.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property bank_to_bank() As String
            Get
                Return ResourceManager.GetString("bank_to_bank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property barkod() As String
            Get
                Return ResourceManager.GetString("barkod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property barkod_entekhabi() As String
            Get
                Return ResourceManager.GetString("barkod_entekhabi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_amval() As String
            Get
                Return ResourceManager.GetString("bazsazi_amval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank_201() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank_201", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank_jadid_1() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank_jadid_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank11() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank12() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank13() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank2() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank3() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_bank4() As String
            Get
                Return ResourceManager.GetString("bazsazi_bank4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bazsazi_hoghogh() As String
            Get
                Return ResourceManager.GetString("bazsazi_hoghogh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property bimeh() As String
            Get
                Return ResourceManager.GetString("bimeh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_daftar() As String
            Get
                Return ResourceManager.GetString("daraei_daftar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_daftar_a() As String
            Get
                Return ResourceManager.GetString("daraei_daftar_a", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_gozaresh_fasli() As String
            Get
                Return ResourceManager.GetString("daraei_gozaresh_fasli", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_hoghogh() As String
            Get
                Return ResourceManager.GetString("daraei_hoghogh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_hoghogh_new() As String
            Get
                Return ResourceManager.GetString("daraei_hoghogh_new", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_mdb() As String
            Get
                Return ResourceManager.GetString("daraei_mdb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property daraei_mdb_1396() As String
            Get
                Return ResourceManager.GetString("daraei_mdb_1396", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dastrasi_mdb_file() As String
            Get
                Return ResourceManager.GetString("dastrasi_mdb_file", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property delete_all_bank() As String
            Get
                Return ResourceManager.GetString("delete_all_bank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property enteghal_mandeh_be_doreh_bad() As String
            Get
                Return ResourceManager.GetString("enteghal_mandeh_be_doreh_bad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property fehrest_kala() As String
            Get
                Return ResourceManager.GetString("fehrest_kala", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property insert_ashkhas_from_excel() As String
            Get
                Return ResourceManager.GetString("insert_ashkhas_from_excel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property insert_coding_from_excel() As String
            Get
                Return ResourceManager.GetString("insert_coding_from_excel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property insert_kala_from_excel() As String
            Get
                Return ResourceManager.GetString("insert_kala_from_excel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property moghayerat_bank() As String
            Get
                Return ResourceManager.GetString("moghayerat_bank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sanad_frosh_froshgahi() As String
            Get
                Return ResourceManager.GetString("sanad_frosh_froshgahi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sanad_sood_zian() As String
            Get
                Return ResourceManager.GetString("sanad_sood_zian", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sharik() As String
            Get
                Return ResourceManager.GetString("sharik", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SQLQuery2() As String
            Get
                Return ResourceManager.GetString("SQLQuery2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property traznameh() As String
            Get
                Return ResourceManager.GetString("traznameh", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
