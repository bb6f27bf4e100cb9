/*
 * A Collection<T> that raises Changed after each insert, remove, replace and clear, once the base
 * list already holds the new contents, with ToArray copying the items in their current order.
 */
using System;
using System.Collections.ObjectModel;
namespace HNet.Collections.Generic {
	/// <summary>
	/// A list that raises Changed after every insert, remove, replace and clear.
	/// </summary>
	public class EventList<T> : Collection<T> {
		public event EventHandler Changed;

		public T[] ToArray() {
			T[] array = new T[this.Count];
			this.CopyTo(array, 0);
			return array;
		}

		protected override void InsertItem(int index, T item) {
			base.InsertItem(index, item);
			this.OnChanged();
		}
		protected override void RemoveItem(int index) {
			base.RemoveItem(index);
			this.OnChanged();
		}
		protected override void SetItem(int index, T item) {
			base.SetItem(index, item);
			this.OnChanged();
		}
		protected override void ClearItems() {
			base.ClearItems();
			this.OnChanged();
		}
		/// <summary>
		/// Runs after the base call, so a handler such as DesignerBoxManager.Layers_Changed, which
		/// walks the list to set each layer's Manager, sees the list as it now stands.
		/// </summary>
		protected virtual void OnChanged() {
			this.Changed?.Invoke(this, EventArgs.Empty);
		}
	}
}
