<?xml version="1.0" encoding="utf-8"?>
<tasklist>
  <item name="Example" update="1" />
</tasklist>
