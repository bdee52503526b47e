using C1.Framework;

namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// Represents a group of input elements.
	/// </summary>
	internal abstract class InputPanelGroup : C1Collection
	{
#region ** members

		private PanelOwner _panel;

#endregion

#region ** ctor

		internal InputPanelGroup(PanelOwner panel)
		{
			_panel = panel;
		}
#endregion

#region ** methods

		abstract internal IElementCollection GetItems();

		/// <summary>
		/// Commits every element of the group.
		/// </summary>
		internal virtual void CommitAll()
		{
			IElementCollection collB = GetItems();
			for(int i = 0; i < collB.Count; i++)
			{
				(collB.GetItem(i) as IInputElement).Commit();
			}
		}

		/// <summary>
		/// Applies the given defaults to every element of the group.
		/// </summary>
		/// <param name="defaults">The defaults to apply.</param>
		internal virtual void UpdateItems(Defaults defaults)
		{
			IElementCollection collB = GetItems();
			for (int i=0;i<collB.Count;i++)
			{
				(collB.GetItem(i) as IInputElement).Update(defaults);
			}
		}

		/// <summary>
		/// Returns true when the group and its owner are both ready.
		/// </summary>
		public override bool IsReady()
		{
			return IsEnabled() && _panel.IsReady();
		}
		
#endregion

#region ** properties 

		/// <summary>
		/// Gets the owner of the group.
		/// </summary>
		internal PanelOwner GetOwner()
		{
			return _panel;
		}
#endregion
	}
}
