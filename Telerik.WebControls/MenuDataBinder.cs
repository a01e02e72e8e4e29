/*
 * Fills a menu control's item collection from a data source. A plain IEnumerable gives one
 * top-level item per element. A DataSet or DataTable is copied and linked to itself by a relation
 * from the ID column to the parent-ID column; rows whose parent ID is DBNull become top-level
 * items, and their child rows are added under them recursively. Each item's text, value and URL
 * are read through TypeDescriptor from properties named by the menu's data field settings.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Web;

namespace Telerik.WebControls
{
	internal class MenuDataBinder : IDataBinder
	{
		RadMenu _menu;
		
		public MenuDataBinder(RadMenu menu)
		{
			_menu = menu;
		} 
	
		#region IDataBinder implementation
		public void BindToIEnumerable(IEnumerable dataSource) 
		{
			foreach (object item in dataSource) 
			{
				BindMenuItem(_menu.Items, item, 0, string.Empty);
			}
		}

		public void BindToIListSource(IListSource listSource) 
		{
			// The returned table is a copy, so it can be added to the new DataSet below without
			// touching the caller's DataSet.
			DataTable table = GetDataTableToBindTo(listSource);
			DataView view = table.DefaultView;
			DataColumn idColumn = table.Columns[_menu.DataFieldID];
			DataColumn parentIDColumn = table.Columns[_menu.DataFieldParentID];

			if (idColumn == null || parentIDColumn == null) 
			{
				throw new ArgumentException("Columns specified by DataFieldID/DataFieldParentID not found.");
			}

			DataSet ds = new DataSet();
			ds.Tables.Add(table);
			ds.Relations.Clear();
			// Parent column is the ID and child column the parent ID; Add also creates a unique
			// constraint, so duplicate IDs make this throw.
			ds.Relations.Add(idColumn, parentIDColumn);
	
			BindRootItems(_menu.DataFieldParentID, table, ds.Relations[0]);
		}

		public IEnumerable ConvertToIEnumerable(object dataSource, string dataMember) 
		{
			if (dataSource != null) 
			{
				if (dataSource is IListSource) 
				{
					IListSource listSource = (IListSource)dataSource;
					IList list = listSource.GetList();

					// A DataSet reports a list collection; its list holds one item whose
					// properties are the tables, and the first or the named one is used.
					if (!listSource.ContainsListCollection) 
					{
						//an IList with no ListCollection -> use the IList
						return list;
					}
					else if (list != null && list is ITypedList) 
					{
						ITypedList typedList = (ITypedList)list;
						PropertyDescriptorCollection pdc = typedList.GetItemProperties(new PropertyDescriptor[0]);

						if (pdc == null || pdc.Count == 0) 
						{
							throw new ArgumentException("DataSet without DataMembers.");
						}

						PropertyDescriptor listPD = null;
						if (dataMember == null || dataMember.Length == 0) 
						{
							listPD = pdc[0];
						}
						else 
						{
							listPD = pdc.Find(dataMember, true);
						}
		
						if (listPD != null) 
						{
							object listItem = list[0];
							object member = listPD.GetValue(listItem);
							if (member != null && member is IEnumerable) 
							{
								return (IEnumerable)member;
							}
						}

						throw new ArgumentException("Missing DataMember " + dataMember);
					}
				}
		
				if (dataSource is IEnumerable) 
				{
					return (IEnumerable)dataSource;
				}
			}
	
			return null;
		}
		#endregion

		private void SetItemProperties(RadMenuItem item, object dataItem) 
		{
			PropertyDescriptorCollection props = TypeDescriptor.GetProperties(dataItem);
									
			string dataTextFieldValue = Eval(_menu.DataTextField, dataItem, props);
						
			if (dataTextFieldValue != string.Empty) 
			{
				if (_menu.DataTextFormatString == string.Empty) 
				{
					item.Text = dataTextFieldValue;
				}
				else 
				{
					// For example, format "Item {0}" with value "Home" gives "Item Home".
					item.Text = string.Format(CultureInfo.CurrentCulture, _menu.DataTextFormatString, dataTextFieldValue);
				}
			}
			else 
			{
				// Used when the text field is missing or its value converts to an empty string.
				item.Text = dataItem.ToString();
			}

			string dataValueField = Eval(_menu.DataValueField, dataItem, props);
			
			if (dataValueField != string.Empty) 
			{
				item.Value = dataValueField;
			}

			string dataNavigateUrlField = Eval(_menu.DataNavigateUrlField, dataItem, props);

			if (dataNavigateUrlField != string.Empty) 
			{ 
				item.NavigateUrl = dataNavigateUrlField;
			}
		}

		private string Eval(string expression, object dataItem, PropertyDescriptorCollection properties)
		{
			// Case-insensitive lookup; Convert.ToString turns null or DBNull into an empty string,
			// so callers cannot tell a missing property from an empty value.
			PropertyDescriptor pd = properties.Find(expression, true);

			if (pd == null) 
			{
				return string.Empty;
			}

			return Convert.ToString(pd.GetValue(dataItem));
		}
		
		private RadMenuItem CreateMenuItem(object dataItem, string dataMember, int depth) 
		{		
			RadMenuItem item = new RadMenuItem();		
			SetItemProperties(item, dataItem);
			
			return item;
		}
		
		private RadMenuItem BindMenuItem(RadMenuItemCollection items, object dataItem, int depth, string dataMember) 
		{
			RadMenuItem item = CreateMenuItem(dataItem, dataMember, depth);
			
			items.AddDataBoundItem(item, dataItem);
			
			return item;
		}
			
		#region IList/DataRelation specific logic

		internal DataTable GetDataTableToBindTo(IListSource listSource) 
		{
			DataTable dataTable;
			
			if (listSource is DataSet) 
			{
				DataSet dataSet = (DataSet)listSource;

				if (_menu.DataMember == string.Empty) 
				{
					// With no DataMember set, the DataSet's first table is used.
					dataTable = dataSet.Tables[0];
				}
				else 
				{
					dataTable = dataSet.Tables[_menu.DataMember];
				}
			}
			else if (listSource is DataTable) 
			{
				dataTable = (DataTable)listSource;
			}
			else 
			{
				throw new ArgumentException("Only IListSource (DataSet / DataTable) and IEnumerable collection are supported for data binding.");
			}
			
			return dataTable.Copy();
		}

		internal void BindRootItems(string parentColumnName, DataTable view, DataRelation relation) 
		{
			// Sorting the default view by the ID column lets BindChildItems call FindRows with an
			// ID value.
			view.DefaultView.Sort = relation.ParentColumns[0].ColumnName;
			foreach (DataRow rootItem in view.Rows) 
			{
				if (rootItem[parentColumnName] is DBNull) 
				{
					BindChildItems(_menu, rootItem, _menu.Items, relation, 0);
				}
			}
		}

		internal void BindChildItems(IRadMenuItemContainer parent, DataRow row, RadMenuItemCollection items, DataRelation relation, int depth) 
		{
			// Binds the DataRowView rather than the DataRow, so property lookup in
			// SetItemProperties sees the table's columns; the ID is unique, so the first match is
			// this row.
			DataRowView rowView = row.Table.DefaultView.FindRows(row[relation.ParentColumns[0].ColumnName])[0];
			RadMenuItem newParent = BindMenuItem(items, rowView, depth, string.Empty);
			
			foreach (DataRow childRow in row.GetChildRows(relation)) 
			{
				// Recursion adds each child row's item under the item just created, one level
				// deeper; rows whose chain of parents never reaches a DBNull root are not bound.
				BindChildItems(newParent, childRow, newParent.Items, relation, depth + 1);
			}
		}
		#endregion
			
		/// <summary>
		/// Creates a DataTable from a specified DataView object. 
		/// The method will only generate a copy of the DataView, but will not include all 
		/// rows that are part of the original DataTable. The method copies only the rows shown in the
		/// DataView. 
		/// </summary>
		public DataTable ConvertDataViewToDataTable(DataView dataView) 
		{

			DataTable sourceDataTable = dataView.Table;
			// Clone copies only the schema; ImportRow then copies each visible row in the view's
			// sort order.
			DataTable copyDataTable = sourceDataTable.Clone();

			// copy the rows shown in the view to the newly created DataTable
			foreach (DataRowView dataRowView in dataView) 
			{
				copyDataTable.ImportRow(dataRowView.Row);
			}

			return copyDataTable;
		}
	}
}
