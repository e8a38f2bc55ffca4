/*
 * Gives managed access to the document's native configuration list. ConfigList tests an index
 * against the document's list length and fetches a native entry pointer. ConfigEntry then reads
 * fields through that pointer on each access and keeps no copy of them.
 */
using System;
using System.Runtime.InteropServices;

using Basler.BESTCOMSPro.Utilities;

using wholeNumber = System.Int32;

namespace Basler.BESTCOMSPro.ccTool.App
{
	public partial class ConfigEntry
	{
		IDomain _domain;
		unsafe CConfigListEntry* pInner;
		
		internal unsafe ConfigEntry (IDomain domain, CConfigListEntry* ptr)
		{
			_domain = domain;
			pInner = ptr;
		}

		public unsafe ConfigStructureType StructureType
		{
			get { return (ConfigStructureType)pInner->eStructureType; }
		}


		public unsafe wholeNumber CommandCode
		{
			get { return pInner->ulCommandCode; }
		}


		public unsafe Boolean IsFixed
		{
			// Any nonzero flag reads as true, so 2 gives true.
			get { return Convert.ToBoolean (pInner->iFixed); }
		}
	}


	public class ConfigList : LegacyListWrapper<ConfigEntry>
	{
		internal ConfigList ( IDomain app )
			: base( app )
		{
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public override unsafe Boolean MoreEntries ( wholeNumber index )
		{
			CFCAdminDoc* doc = this.App.GetDocument ();
			// With a length of 3, indices 0 to 2 continue and 3 stops.
			return index < doc->configListLength;
		}

		public override unsafe ConfigEntry GetEntry ( ref wholeNumber index )
		{
			// A null native pointer gives a null entry, not an exception.
			CConfigListEntry* entryPtr = Module1.ConfigListGetEntry( (CConfigList*)&((CFCAdminDoc*)this.App.GetDocument ())->pConfiguration, index );
			if (entryPtr != null)
				return new ConfigEntry ( this.App, entryPtr );
			else
				return null;
		}
	}
}
