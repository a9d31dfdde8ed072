/*
 * Keeps PckaikeiShiwakeData entries in an ArrayList in insertion order, for adding, indexing,
 * removal and enumeration.
 */
using System;
using System.Collections;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	public class PckaikeiShiwakeDataCollection : IEnumerable
	{
		private ArrayList items;
	
		public PckaikeiShiwakeData this[int index]
		{
			get
			{
				try
				{
					// Entries only enter through Add or the typed setter, so this cast succeeds;
					// an out-of-range index throws ArgumentOutOfRangeException to the caller.
					return (PckaikeiShiwakeData) this.items[index];
				}
				catch (Exception e)
				{
					throw e;
				}
			}
			set 
			{
				try
				{
					this.items[index] = value;
				}
				catch (Exception e)
				{
					throw e;
				}
			}
		}

		public int Count
		{
			get
			{
				return items.Count;
			}
		}
		
		public PckaikeiShiwakeDataCollection()
		{
			items = new ArrayList();
		}

		public void Add(PckaikeiShiwakeData shiwakeData) 
		{
			items.Add(shiwakeData);
		}

		public void RemoveAt(int index)
		{
			try 
			{
				// Later entries each shift down one index.
				this.items.RemoveAt(index);
			}
			catch (Exception e) 
			{
				throw e;
			}
		}

		public IEnumerator GetEnumerator()
		{
			return this.items.GetEnumerator();
		}
	
	}
}
