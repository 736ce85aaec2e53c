' Placeholders so the program builds; their issues write them and remove them from here.
