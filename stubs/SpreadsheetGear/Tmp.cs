namespace SpreadsheetGear { public enum FileFormat { Excel8 } }
