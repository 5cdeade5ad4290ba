/*
 * Hosts a COM ActiveX control in Windows Forms and passes each property get, property set and
 * method call through to the control's _DSCTK interface. AttachInterfaces casts the hosted object
 * into the ocx field, and every wrapper checks that field first, throwing
 * InvalidActiveXStateException while it is still null. CreateSink connects an event multicaster to
 * the control's _DSCTKEvents connection point and keeps the resulting cookie. DetachSink later
 * uses that cookie to disconnect. Exceptions in these three hooks are written to debug output and
 * swallowed instead of being rethrown.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Windows.Forms;
using AxHost = System.Windows.Forms.AxHost;
namespace AxSCTKLib
{	
	///<summary>
	///Wrapper for ActiveX Control Module
	///</summary>
	[DesignTimeVisible(true), AxHost.ClsidAttribute("{bc6ca137-0c5c-4850-ae73-5ab35bd1db8a}")]
	public  class AxSCTK : AxHost
	{		
		/// <summary>
		/// Set only by AttachInterfaces; if the cast there fails, this stays null and every wrapper
		/// member throws.
		/// </summary>
		private SCTKLib._DSCTK ocx = null;
		/// <summary>
		/// Receives the control's events through the connection point set up in CreateSink.
		/// </summary>
		private AxSCTKEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Links the multicaster to the control; DetachSink needs it to disconnect.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// Create a new instance of AxSCTK
		/// </summary>
		public AxSCTK() : base("bc6ca137-0c5c-4850-ae73-5ab35bd1db8a")
		{
			
		}
		/// <summary>
		/// Hidden from designer serialization, so the forms designer does not write this value into
		/// generated code.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(0x1)]
		public virtual bool bLogAll
		{
			get 
			{
				// The exception names the member and whether a get or a set failed.
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("bLogAll", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.bLogAll;
			}
			set 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("bLogAll", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.bLogAll = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(0x2)]
		public virtual int nid
		{
			get 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("nid", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.nid;
			}
			set 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("nid", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.nid = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(0x3)]
		public virtual string logDirPath
		{
			get 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("logDirPath", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.logDirPath;
			}
			set 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("logDirPath", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.logDirPath = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(0x4)]
		public virtual bool bSaveSCTK
		{
			get 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("bSaveSCTK", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.bSaveSCTK;
			}
			set 
			{
				if ( ocx == null )
				{
					throw new AxHost.InvalidActiveXStateException("bSaveSCTK", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.bSaveSCTK = value;
			}
		}

		/// <summary>
		/// The int result comes back from the control unchanged; this wrapper does not interpret
		/// it.
		/// </summary>
		public virtual int CheckCertValidateByCRL(object certificate)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("CheckCertValidateByCRL", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CheckCertValidateByCRL(certificate);

		}

		public virtual int CheckPinCode(object pin)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("CheckPinCode", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CheckPinCode(pin);

		}

		/// <summary>
		/// The control fills outData through the ref parameter, and the caller reads the result
		/// from it after the call returns.
		/// </summary>
		public virtual int DataDecryption(object inData, object pin, ref object outData)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("DataDecryption", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DataDecryption(inData, pin, ref outData);
		}

		public virtual int DataEncryption(object inData, object certificate, ref object outData)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("DataEncryption", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DataEncryption(inData, certificate, ref outData);
		}

		public virtual int GetCertInfo(object certificate, ref object certBaseInfo)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("GetCertInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetCertInfo(certificate, ref certBaseInfo);

		}

		/// <summary>
		/// All arguments, including the Int16 dataSource, go to the control unchanged, and
		/// credential is filled through the ref parameter.
		/// </summary>
		public virtual int MakeDataCredential(System.Int16 dataSource, object tbsData, object pin, ref object credential)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("MakeDataCredential", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.MakeDataCredential(dataSource, tbsData, pin, ref credential);

		}

		/// <summary>
		/// subjectDN and credTime are both output values that the control fills through the ref
		/// parameters.
		/// </summary>
		public virtual int VerifyDataCredential(object credential, object tbsData, ref object subjectDN, ref object credTime)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("VerifyDataCredential", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.VerifyDataCredential(credential, tbsData, ref subjectDN, ref credTime);

		}

		/// <summary>
		/// The control fills certificate and icCardID through ref; certNum is passed as given.
		/// </summary>
		public virtual int GetCertFromICCard(short certNum, ref object certificate, ref object icCardID)
		{
			if ( ocx == null )
			{
				throw new AxHost.InvalidActiveXStateException("GetCertFromICCard", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetCertFromICCard(certNum, ref certificate, ref icCardID);

		}

		protected override void CreateSink() 
		{
			try
			{
				eventMulticaster = new AxSCTKEventMulticaster(this);
			    // If connecting fails, the catch below logs the error, and the control then works
			    // without raising events.
			    cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SCTKLib._DSCTKEvents));
			}
			catch(Exception ex)
			{
				System.Diagnostics.Debug.WriteLine(ex.Message);
			}
		}

		protected override void DetachSink()
		{
			try
			{
				// If CreateSink failed, cookie is still null, and the NullReferenceException here
				// is logged by the catch.
				cookie.Disconnect();
			}
			catch(Exception ex)
			{
				System.Diagnostics.Debug.WriteLine(ex.Message);
			}
		}
		protected override void AttachInterfaces()
		{
			try
			{
				
				// Any failure in GetOcx or in the cast is only logged, which leaves ocx null for
				// all later calls.
				ocx = (SCTKLib._DSCTK)GetOcx();
			}
			catch (Exception ex)
			{
				System.Diagnostics.Debug.WriteLine(ex.Message);
			}
		}

	}
}
