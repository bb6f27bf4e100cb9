using System;
namespace HNet.Drawing {
	/// <summary>
	/// A pair of single-precision values, such as a horizontal and vertical resolution.
	/// </summary>
	public struct SPoint {
		public SPoint(Single x, Single y) {
			this.X = x;
			this.Y = y;
		}

		public Single X { get; }
		public Single Y { get; }
	}
}
