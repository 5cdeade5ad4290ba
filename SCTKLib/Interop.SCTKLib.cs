/*
 * Declares the managed view of a COM control that is reached through IDispatch. SCTKClass is
 * created from its CLSID, and each extern member forwards to the component by DispId, with
 * arguments marshalled as VARIANTs or BSTRs. Methods return an int code and hand their results
 * back through ref object parameters. SCTK lets code write new SCTK() to get an SCTKClass. Both
 * event interfaces declare no members, so the sink helper carries only its cookie field.
 */
namespace SCTKLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// FHidden keeps the type out of type browsers. ClassInterfaceType.None means no class
    /// interface is generated, so COM sees the object only through _DSCTKEvents, which has no
    /// members.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DSCTKEvents_SinkHelper : _DSCTKEvents
    {
        /// <summary>
        /// Public and set to 0 by the constructor. No code in this class reads or changes it
        /// afterwards, so its value is whatever an outside holder stores.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Internal, so only code in this assembly can create a sink.
        /// </summary>
        internal _DSCTKEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    /// <summary>
    /// ComImport with a Guid makes new SCTKClass() create the registered COM object by that CLSID.
    /// ComSourceInterfaces takes a list of interface names ended by a double null; here the list
    /// has the single entry _DSCTKEvents.
    /// </summary>
    [ComImport, Guid("BC6CA137-0C5C-4850-AE73-5AB35BD1DB8A"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("SCTKLib._DSCTKEvents\0\0")]
    public class SCTKClass : _DSCTK, SCTK, _DSCTKEvents_Event
    {
        /// <summary>
        /// extern with InternalCall has no managed body: the runtime forwards each get and set to
        /// the COM object, here under DispId 1. DispIds 1 to 4 are the properties and 5 to 12 the
        /// methods.
        /// </summary>
        [DispId(1)]
        public virtual extern bool bLogAll { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)]
        public virtual extern int nid { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        public virtual extern string logDirPath { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(4)]
        public virtual extern bool bSaveSCTK { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// PreserveSig leaves the signature as written, so the int comes back as the component's
        /// own return code and the caller must check it. UnmanagedType.Struct sends the certificate
        /// argument as a VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern int CheckCertValidateByCRL([MarshalAs(UnmanagedType.Struct)] object certificate);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern int CheckPinCode([MarshalAs(UnmanagedType.Struct)] object pin);
        /// <summary>
        /// outData is a ref VARIANT: the caller passes a variable in and, after the call returns,
        /// reads what the component wrote into it alongside the int code.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int DataDecryption([MarshalAs(UnmanagedType.Struct)] object inData, [MarshalAs(UnmanagedType.Struct)] object pin, [MarshalAs(UnmanagedType.Struct)] ref object outData);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern int DataEncryption([MarshalAs(UnmanagedType.Struct)] object inData, [MarshalAs(UnmanagedType.Struct)] object certificate, [MarshalAs(UnmanagedType.Struct)] ref object outData);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetCertInfo([MarshalAs(UnmanagedType.Struct)] object certificate, [MarshalAs(UnmanagedType.Struct)] ref object certBaseInfo);
        /// <summary>
        /// DataSource is passed as a plain 16-bit integer rather than a VARIANT, while credential
        /// receives the result by ref.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int MakeDataCredential(short DataSource, [MarshalAs(UnmanagedType.Struct)] object tbsData, [MarshalAs(UnmanagedType.Struct)] object pin, [MarshalAs(UnmanagedType.Struct)] ref object credential);
        /// <summary>
        /// Two outputs come back by ref, subjectDN and CredTime, each as a VARIANT the caller reads
        /// after the call.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int VerifyDataCredential([MarshalAs(UnmanagedType.Struct)] object credential, [MarshalAs(UnmanagedType.Struct)] object tbsData, [MarshalAs(UnmanagedType.Struct)] ref object subjectDN, [MarshalAs(UnmanagedType.Struct)] ref object CredTime);
        /// <summary>
        /// certNum is a short, and both certificate and icCardID are ref VARIANTs filled in by the
        /// component.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern int GetCertFromICCard(short certNum, [MarshalAs(UnmanagedType.Struct)] ref object certificate, [MarshalAs(UnmanagedType.Struct)] ref object icCardID);
    }

    /// <summary>
    /// Dispatch-only interface (InterfaceIsIDispatch): calls go through
    /// IDispatch::Invoke by the DispId values, not by vtable slot order. Each DispId must match the
    /// component's type library, while the order of members here does not matter.
    /// </summary>
    [ComImport, Guid("33E89B69-C1E7-4001-A0D9-67ACC8310716"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface _DSCTK
    {
        /// <summary>
        /// A bool on a COM interface is marshalled by default as VARIANT_BOOL, not as a one-byte
        /// value.
        /// </summary>
        [DispId(1)]
        bool bLogAll { get; set; }
        [DispId(2)]
        int nid { get; set; }
        /// <summary>
        /// Marshalled as a BSTR both when the property is read and when it is written.
        /// </summary>
        [DispId(3)]
        string logDirPath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(4)]
        bool bSaveSCTK { get; set; }
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        int CheckCertValidateByCRL([MarshalAs(UnmanagedType.Struct)] object certificate);
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int CheckPinCode([MarshalAs(UnmanagedType.Struct)] object pin);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        int DataDecryption([MarshalAs(UnmanagedType.Struct)] object inData, [MarshalAs(UnmanagedType.Struct)] object pin, [MarshalAs(UnmanagedType.Struct)] ref object outData);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int DataEncryption([MarshalAs(UnmanagedType.Struct)] object inData, [MarshalAs(UnmanagedType.Struct)] object certificate, [MarshalAs(UnmanagedType.Struct)] ref object outData);
        /// <summary>
        /// certBaseInfo is filled by the component through its ref VARIANT, so the caller must pass
        /// a variable and read it after the call.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetCertInfo([MarshalAs(UnmanagedType.Struct)] object certificate, [MarshalAs(UnmanagedType.Struct)] ref object certBaseInfo);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        int MakeDataCredential(short DataSource, [MarshalAs(UnmanagedType.Struct)] object tbsData, [MarshalAs(UnmanagedType.Struct)] object pin, [MarshalAs(UnmanagedType.Struct)] ref object credential);
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int VerifyDataCredential([MarshalAs(UnmanagedType.Struct)] object credential, [MarshalAs(UnmanagedType.Struct)] object tbsData, [MarshalAs(UnmanagedType.Struct)] ref object subjectDN, [MarshalAs(UnmanagedType.Struct)] ref object CredTime);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int GetCertFromICCard(short certNum, [MarshalAs(UnmanagedType.Struct)] ref object certificate, [MarshalAs(UnmanagedType.Struct)] ref object icCardID);
    }

    /// <summary>
    /// The control's event (source) dispinterface; the control raises no events that this program handles.
    /// </summary>
    [ComImport, Guid("140AFF55-F62B-42C1-A042-D79E97494F4B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DSCTKEvents
    {
    }

    /// <summary>
    /// The coclass interface: the type that COM callers name when they create the control.
    /// </summary>
    [ComImport, Guid("33E89B69-C1E7-4001-A0D9-67ACC8310716"), CoClass(typeof(SCTKClass))]
    public interface SCTK : _DSCTK
    {
    }

    /// <summary>
    /// The .NET event side of _DSCTKEvents; empty like its source interface.
    /// </summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _DSCTKEvents_Event
    {
    }
}
