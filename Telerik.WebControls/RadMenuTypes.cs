/*
 * Declares the menu's event delegate and shared contracts: a data-binding helper, a container
 * exposing its parent container and child item collection, and a client-side serializer that
 * returns a string.
 */
namespace Telerik.WebControls
{
	public delegate void RadMenuEventHandler(object sender, RadMenuEventArgs e);
	internal interface IDataBinder
	{
		void BindToIEnumerable(System.Collections.IEnumerable dataSource);
		void BindToIListSource(System.ComponentModel.IListSource listSource);
		System.Collections.IEnumerable ConvertToIEnumerable(object dataSource, string dataMember);
		System.Data.DataTable ConvertDataViewToDataTable(System.Data.DataView dataView);
	}
	public interface IRadMenuItemContainer
	{
		IRadMenuItemContainer Owner{get;}
		RadMenuItemCollection Items {get;}
	}
}


namespace Telerik.WebControls.Serialization.Menu
{
	internal interface IClientObject
	{
		/// <summary>
		/// Serializes a control in client format
		/// </summary>
		string Serialize();
	}
}
