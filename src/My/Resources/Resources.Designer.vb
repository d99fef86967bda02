Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CK_GA_DE.Resources", GetType(Resources).Assembly)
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

        '''<summary>
        '''  Looks up a localized string similar to DATE_CREATED.
        '''</summary>
        Friend ReadOnly Property AttrDATE_CREATED() As String
            Get
                Return ResourceManager.GetString("AttrDATE_CREATED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DATE_MODIFIED.
        '''</summary>
        Friend ReadOnly Property AttrDATE_MODIFIED() As String
            Get
                Return ResourceManager.GetString("AttrDATE_MODIFIED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to USER_CREATED.
        '''</summary>
        Friend ReadOnly Property AttrUSER_CREATED() As String
            Get
                Return ResourceManager.GetString("AttrUSER_CREATED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to USER_MODIFIED.
        '''</summary>
        Friend ReadOnly Property AttrUSER_MODIFIED() As String
            Get
                Return ResourceManager.GetString("AttrUSER_MODIFIED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dieses Feature-Regelset stellt sicher, dass die Benutzer- und Datums-Attribute korrekt gepflegt werden..
        '''</summary>
        Friend ReadOnly Property FEATURE_RULE_UPDATE_DATE_USER_ATTRIBUTES_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("FEATURE_RULE_UPDATE_DATE_USER_ATTRIBUTES_DESCRIPTION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Anode
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;)) ;        
        '''  -- Build in a luck of precising with SECONDS
        '''  EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_[rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_ANODE_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_ANODE_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Armatur
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;)) ;        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQU [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_ARMATURE_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_ARMATURE_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Casing
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;));        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SE [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_CASING_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_CASING_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Fitting
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;)) ;        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE G [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_FITTING_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_FITTING_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Meter
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;)) ;        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PI [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_METER_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_METER_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Pipe
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;));        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SE [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_PIPE_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_PIPE_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Tank, Puffer, Solaranlage, Wärmemenge, Schacht, Signalhorn, Einstiegsleiter
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;));        
        '''  -- Build in a luck  [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_TANK_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_TANK_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to -- Modul: Valve
        '''
        '''DECLARE
        ''' maxObjectId NUMBER(38);
        '''BEGIN
        ''' BEGIN 
        ''' LOOP
        '''  -- Increment the OBJECTID
        '''   SELECT GA_PIPE_MODEL_SEQ.NEXTVAL INTO maxObjectId FROM DUAL;         
        ''' END LOOP;
        ''' EXCEPTION
        ''' WHEN OTHERS THEN
        '''  NULL;
        ''' END;
        '''  -- Reset the sequence OBJECTID for the next call
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA_PIPE_MODEL_SEQ RESTART START WITH &apos; ||  TO_CHAR(SYSDATE,&apos;S&apos;)) ;        
        '''  -- Build in a luck of precising with SECONDS
        ''' EXECUTE IMMEDIATE (&apos;ALTER SEQUENCE GA [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property GA_VALVE_MODEL() As String
            Get
                Return ResourceManager.GetString("GA_VALVE_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource similar to Version dient zur Erstellung der Attribute für die Datums- und Benutzerfelder. Außerdem sind Feature-Regelsets integriert, die sicherstellen, dass die Attribute korrekt gepflegt werden..
        '''</summary>
        Friend ReadOnly Property Version30002Commentary() As String
            Get
                Return ResourceManager.GetString("Version30002Commentary", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
