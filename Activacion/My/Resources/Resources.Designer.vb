Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Activacion.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property CEnumPaises_Afghanistan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Afghanistan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Albania() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Albania", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Algeria() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Algeria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_AmericanSomoa() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_AmericanSomoa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Andorra() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Andorra", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Angola() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Angola", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Antartica() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Antartica", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Argentina() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Argentina", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Armenia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Armenia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Aruba() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Aruba", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Australia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Australia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Austria() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Austria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Azerbaijan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Azerbaijan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bahrain() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bahrain", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bangladesh() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bangladesh", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Belarus() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Belarus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Belgium() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Belgium", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Belize() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Belize", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Benin() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Benin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bhutan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bhutan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bolivia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bolivia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bosnia_and_Herzegovina() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bosnia_and_Herzegovina", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Botswana() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Botswana", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bouvet_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bouvet_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Brazil() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Brazil", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_British_Indian_Ocean_Territory() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_British_Indian_Ocean_Territory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Brunei() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Brunei", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Bulgaria() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Bulgaria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Burkina_Faso() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Burkina_Faso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Burundi() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Burundi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cambodia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cambodia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cameroon() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cameroon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Canada() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Canada", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cape_Verde() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cape_Verde", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Central_African_Republic() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Central_African_Republic", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Chad() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Chad", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Chile() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Chile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_China() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_China", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Christmas_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Christmas_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Colombia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Colombia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Comoros() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Comoros", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Congo() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Congo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Congo_Democratic_Republic_of() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Congo_Democratic_Republic_of", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cook_Island() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cook_Island", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Costa_Rica() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Costa_Rica", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cote_Divoire() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cote_Divoire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Croatia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Croatia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Cyprus() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Cyprus", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Czech_Republic() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Czech_Republic", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Denmark() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Denmark", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Djibouti() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Djibouti", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_East_Timor() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_East_Timor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Egypt() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Egypt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_El_Salvador() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_El_Salvador", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Equador() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Equador", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Equatorial_Guinea() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Equatorial_Guinea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Eritrea() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Eritrea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Estonia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Estonia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Ethiopia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Ethiopia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Falkland_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Falkland_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Faroe_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Faroe_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Federated_States_of_Micronesia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Federated_States_of_Micronesia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Fiji() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Fiji", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Finland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Finland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_France() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_France", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_French_Guiana() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_French_Guiana", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_French_Polynesia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_French_Polynesia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_French_Southern_Territories() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_French_Southern_Territories", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Gabon() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Gabon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Gambia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Gambia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Georgia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Georgia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Germany() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Germany", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Ghana() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Ghana", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Gibraltar() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Gibraltar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Greece() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Greece", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Greenland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Greenland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Guadeloupe() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Guadeloupe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Guatemala() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Guatemala", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Guinea() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Guinea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Guinea_Bissau() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Guinea_Bissau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Guyana() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Guyana", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Haiti() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Haiti", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Honduras() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Honduras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Hong_Kong() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Hong_Kong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Hungary() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Hungary", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Iceland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Iceland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_India() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_India", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Indonesia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Indonesia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Iran() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Iran", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Ireland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Ireland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Israel() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Israel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Italy() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Italy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Japan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Japan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Jordan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Jordan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Kazakhstan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Kazakhstan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Kenya() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Kenya", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Kiribati() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Kiribati", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Korea_North() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Korea_North", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Korea_South() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Korea_South", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Kuwait() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Kuwait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Kyrgyzstan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Kyrgyzstan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Laos() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Laos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Latvia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Latvia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Lebanon() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Lebanon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Lesotho() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Lesotho", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Liberia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Liberia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Liechtenstein() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Liechtenstein", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Lithuania() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Lithuania", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Luxembourg() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Luxembourg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Macau() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Macau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Macedonia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Macedonia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Madagascar() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Madagascar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Malawi() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Malawi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Malaysia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Malaysia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Maldives() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Maldives", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mali() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mali", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Malta() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Malta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Marshall_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Marshall_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Martinique() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Martinique", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mauritania() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mauritania", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mauritius() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mauritius", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mayotte() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mayotte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Metropolitan_France() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Metropolitan_France", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mexico() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mexico", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Moldova() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Moldova", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Monaco() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Monaco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mongolia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mongolia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Morocco() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Morocco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Mozambique() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Mozambique", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Myanmar() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Myanmar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Namibia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Namibia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Nauru() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Nauru", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Nepal() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Nepal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Netherlands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Netherlands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Netherlands_Antilles() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Netherlands_Antilles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_New_Caledonia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_New_Caledonia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_New_Zealand() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_New_Zealand", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Nicaragua() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Nicaragua", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Nieu() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Nieu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Niger() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Niger", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Nigeria() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Nigeria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Norfolk_Island() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Norfolk_Island", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Norway() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Norway", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Oman() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Oman", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Pakistan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Pakistan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Palau() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Palau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Palestinian_Territory_Occupied() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Palestinian_Territory_Occupied", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Panama() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Panama", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Papua_New_Guinea() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Papua_New_Guinea", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Paraguay() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Paraguay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Peru() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Peru", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Philippines() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Philippines", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Pitcairn() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Pitcairn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Poland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Poland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Portugal() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Portugal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Qatar() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Qatar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Reunion() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Reunion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Romania() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Romania", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Russia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Russia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Rwanda() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Rwanda", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_S_Georgia_S_Sandwich_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_S_Georgia_S_Sandwich_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Samoa() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Samoa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_San_Marino() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_San_Marino", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Sao_Tome_and_Principe() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Sao_Tome_and_Principe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Saudi_Arabia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Saudi_Arabia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Senegal() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Senegal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Serbia_and_Montenegro() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Serbia_and_Montenegro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Seychelles() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Seychelles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Sierra_Leone() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Sierra_Leone", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Singapore() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Singapore", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Slovakia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Slovakia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Slovenia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Slovenia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Solomon_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Solomon_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Somalia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Somalia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_South_Africa() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_South_Africa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Spain() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Spain", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Sri_Lanka() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Sri_Lanka", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_St_Helena() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_St_Helena", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_St_Pierre_and_Miquelon() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_St_Pierre_and_Miquelon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Sudan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Sudan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Suriname() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Suriname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Swaziland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Swaziland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Sweden() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Sweden", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Switzerland() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Switzerland", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Syria() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Syria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Taiwan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Taiwan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tajikistan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tajikistan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tanzania() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tanzania", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Thailand() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Thailand", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Togo() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Togo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tokelau() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tokelau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tonga() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tonga", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tunisia() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tunisia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Turkey() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Turkey", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Turkmenistan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Turkmenistan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Tuvalu() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Tuvalu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Uganda() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Uganda", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Ukraine() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Ukraine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_United_Arab_Emirates() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_United_Arab_Emirates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_United_Kingdom() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_United_Kingdom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_United_States_of_America() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_United_States_of_America", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Uruguay() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Uruguay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Uzbekistan() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Uzbekistan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Vanuatu() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Vanuatu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Venezuela() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Venezuela", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Vietnam() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Vietnam", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Virgin_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Virgin_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Wallis_and_Futuna_Islands() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Wallis_and_Futuna_Islands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CEnumPaises_Western_Sahura() As String
            Get
                Return ResourceManager.GetString("CEnumPaises_Western_Sahura", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
