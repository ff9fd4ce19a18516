/*
 * Reads signed and unsigned 16-, 32- and 64-bit integers from big-endian bytes at a given offset.
 * On little-endian hosts each method reverses that span into a new array and reads it from index
 * 0; on big-endian hosts it reads the input in place.
 */
using System;

namespace mbdbdump
{
	class BigEndianBitConverter
	{
		//reads values stored in network-order.
		
		static byte[] ReverseBytes(byte[] inArray, int offset, int count)
		{
			int highCtr = count;
			byte[] temp = new byte[count];

			// Fills temp from its end, so with offset 4 and count 2, inArray[4] lands in temp[1]
			// and inArray[5] in temp[0].
			for (int i = offset; i < offset + count; i++)
				temp[--highCtr] = inArray[i];

			return temp;
		}

		public static short ToInt16(byte[] value, int startIndex)
		{
			// Bytes 0x01 0x02 give 0x0102, which is 258.
			if (BitConverter.IsLittleEndian)
				return BitConverter.ToInt16(ReverseBytes(value,startIndex,2), 0);
			else
				return BitConverter.ToInt16(value, startIndex);
		}

		public static ushort ToUInt16(byte[] value, int startIndex)
		{
			if (BitConverter.IsLittleEndian)
				return BitConverter.ToUInt16(ReverseBytes(value,startIndex,2), 0);
			else
				return BitConverter.ToUInt16(value, startIndex);
		}

		public static int ToInt32(byte[] value, int startIndex)
		{
			if (BitConverter.IsLittleEndian)
				return BitConverter.ToInt32(ReverseBytes(value,startIndex,4), 0);
			else
				return BitConverter.ToInt32(value, startIndex);
		}

		public static uint ToUInt32(byte[] value, int startIndex)
		{
			if (BitConverter.IsLittleEndian)
				return BitConverter.ToUInt32(ReverseBytes(value,startIndex,4), 0);
			else
				return BitConverter.ToUInt32(value, startIndex);
		}

		public static Int64 ToInt64(byte[] value, int startIndex)
		{
			if (BitConverter.IsLittleEndian)
				return BitConverter.ToInt64(ReverseBytes(value,startIndex,8), 0);
			else
				return BitConverter.ToInt64(value, startIndex);
		}
	}
}
