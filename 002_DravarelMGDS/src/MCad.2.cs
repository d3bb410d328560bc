namespace Dravarel.MGDS
{
	partial class MCad
	{
		/// <summary>
		/// The private constructor means this part of MCad can never be instantiated from outside
		/// the class.
		/// </summary>
		private MCad()
		{
		}
	}
}
