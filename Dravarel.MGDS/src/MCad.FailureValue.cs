namespace Dravarel.MGDS
{
	partial class MCad
	{
		/// <summary>
		/// The value a native call returns on failure.
		/// </summary>
		public const int FALSE = 0;

		/// <summary>
		/// The private constructor means this part of MCad can never be instantiated from outside
		/// the class.
		/// </summary>
		private MCad()
		{
		}
	}
}
