/*
 * Keeps emails in order, numbering each from one as it is added, and counts those marked for
 * sending.
 */
using System.Collections.Generic;

namespace DraleRen
{
	public class EMails : List<Email>
	{
		public void Add(Email item)
		{
			base.Add(item);
			item.ID = this.Count;
		}

		public int CountSelected()
		{
			int selectedCount = 0;
			foreach (Email oMail in this)
			{
				if (oMail.SendEmail)
					selectedCount++;
			}
			return selectedCount;
		}
	}
}
